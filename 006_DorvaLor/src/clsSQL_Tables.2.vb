' Builds the text of one SQL LEFT JOIN clause that links two named tables or views, or returns an
' empty string when no link is known for the pair. Get_Join_Clause first looks up both names in
' the class-level list lclTableList. If needed, it swaps them so that the name at the lower index
' is handled as the left table. A nested Select Case, keyed first on the left name and then on the
' right name, fills two parallel lists of matching column names. Share_Rpts.Table_Abbr then
' supplies an alias for each table, and the clause is assembled from those aliases and column
' pairs.
Option Compare Text
Option Explicit On


Imports NAV4_DBAcc


Partial Public Class clsSQL_Tables


#Region " Joins "

    ''' <summary>
    ''' The result begins with "Left Join" and has no leading or trailing space, so the caller
    ''' appends it to a query it builds. The ON conditions refer to the caller's tblRight only by
    ''' the alias Table_Abbr gives it, so that table must already be in the query under that same
    ''' alias. Both names must already be in lclTableList. The pair must also be listed under the
    ''' branch of whichever table sits at the lower index there; any other pair yields "". Names are
    ''' compared case-insensitively, but the table name written after Left Join keeps the caller's
    ''' spelling.
    ''' </summary>
    Public Function Get_Join_Clause(tblLeft As String,
                                    tblRight As String) As String


        'Purpose:       Build a SQL Join Clause that describes how to Link the Two Tables.

        'Arguments:     tblLeft     - the table on the left side of the Join Clause.
        '               tblRight    - the table on the right side of the Join Clause.

        'Returns:       String with SQL Where Clause code that describes how to Link the tables
        '               or empty string if the tables cannot be linked via this function.

        'Notes:         Deconflict any Common Column Names before calling this function.

        Get_Join_Clause = ""

    ' Holds the clause while it is built. It is filled only once at least one column pair has been
    ' found, so every early return hands back the empty value already stored in Get_Join_Clause.
    Dim strJoin As String = ""
    ' Position in the two parallel column lists while the ON conditions are written; the same
    ' position reads lstLeft and lstRight.
    Dim ixDx As Integer
    ' Index of each name in lclTableList, or -1 when the name is absent. Only their relative order
    ' matters after the checks below: it decides which name drives the outer Select Case.
    Dim ixLeft As Integer
    Dim ixRight As Integer
    ' Set when the two names are swapped below. The output step uses it so that the table named
    ' after Left Join is always the one the caller passed as tblLeft, whatever order the list puts
    ' the two names in.
    Dim Reversed As Boolean = False

        ' Option Compare Text applies to Visual Basic operators and Select Case, but not to method
        ' calls such as IndexOf. The lookup is therefore made with the upper-cased name and finds
        ' only an entry that compares equal to that text. A name that is not found ends the call
        ' with an empty string before any column work is done.
        ixLeft = lclTableList.IndexOf(tblLeft.ToUpper)
        If ixLeft = -1 Then Return Get_Join_Clause

        ' Both names must be in the list. If the same name is passed twice, the indexes are equal
        ' and no swap happens. No branch below lists a table as its own partner, so the result is
        ' then "".
        ixRight = lclTableList.IndexOf(tblRight.ToUpper)
        If ixRight = -1 Then Return Get_Join_Clause

        'So, both tables are in the Local Table list,
        'and that list is sorted by Sequence.  Always join the higher sequence table to the Lower Seq table.

        If ixLeft > ixRight Then
            ' Parameters declared without ByRef are passed ByVal, so this swap changes only the
            ' local copies and leaves the caller's variables untouched. From here on, tblLeft
            ' names the table at the lower index and tblRight the one at the higher index.
            Dim tblTemp As String = tblLeft
            tblLeft = tblRight : tblRight = tblTemp
            Reversed = True
        End If
        'So, regardless of how tblLeft and tblRight were passed to this function,
        'tblLeft now is the entered tblRight.  tblRight is the entered tblLeft.
        'Left is lower, Right is higher in the Sequence.

    Dim lstLeft As New List(Of String)
    ' Entry n of lstLeft is a column of tblLeft and pairs with entry n of lstRight, a column of
    ' tblRight. Each branch adds to both lists in step. The output loop runs to lstRight.Count and
    ' reads lstLeft at the same index, so both lists must stay the same length. If lstLeft were
    ' shorter, the loop would throw ArgumentOutOfRangeException; if lstRight were shorter, the
    ' extra lstLeft columns would be silently left out of the clause.
    Dim lstRight As New List(Of String)
    ' Aliases from Share_Rpts.Table_Abbr. Abbr1 belongs to the lower-index table (tblLeft after
    ' any swap) and Abbr2 to the other one, so on a swapped call Abbr1 is the alias of the
    ' caller's tblRight.
    Dim Abbr1 As String
    Dim Abbr2 As String

        ' The outer Select Case picks the branch for the lower-index table, and the inner one
        ' looks up its higher-index partner. Each pair is therefore found only in the branch of
        ' whichever table comes first in lclTableList. The lists stay empty, and the function
        ' returns "", in three cases: the pair is written only under the other table's branch, its
        ' Case label has no statements, or a name matches no label at all.
        Select Case tblLeft.ToUpper

            'Handle the SCHOOLS table first.
            '     School_No
            Case "SCHOOLS"
                ' SCHOOLS joins its listed partners through one column pair, School_No on its
                ' side. The labels here with no statements, covering CONTACTS, the alert, health
                ' and medication tables, the VISIT_ detail tables, MED_CODES, MEDSLIST,
                ' STATE_IMMUNIZATIONS, HIGHEST_DAILY_VISIT, VWHIGHEST_REVNO and VWIMMUNZ_DOSES,
                ' leave the lists empty. Joining SCHOOLS to any of them therefore returns "".
                Select Case tblRight.ToUpper
                    Case "TEACHERS", "STUDENTS", "VISIT_LOG"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    ' A label with no statements ends the inner Select Case with nothing added,
                    ' exactly as an unlisted name would. Select Case runs only the first label
                    ' that matches, so a name placed in a later label as well never reaches that
                    ' later one. To give one of these names a join, take it out of this list and
                    ' give it its own Case with paired Add calls.
                    Case "CONTACTS", "ALERTGENERAL", "ALERTNOTES", "ALERTGENERAL", "ALERTNOTES", "ALERTS", "ALLERGIES",
                         "CONTACT_KEYS", "IHPS", "IHP_NICNOC", "IMMUNIZATIONS", "IMMUNNOTICE", "INJURYILLNESS",
                         "MEDGENERAL", "MEDTRACK", "MEDDOSES", "PROCEDURES"
                    Case "SCREENINGS"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    Case "VISIT_MEDS", "VISIT_PROCS", "VISIT_SPECIAL", "VISIT_IMPASSESS", "VISIT_REVIEW"
                    Case "USERS", "LISTS"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    Case "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES", "STUDENTSWITHTEACHERS"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    Case "VISITSWITHNAMES"
                        ' VISITSWITHNAMES exposes the school column as VSchool_No, so the two
                        ' sides use different names and are matched by list position. Suppose the
                        ' caller passes "Schools" as tblLeft and SCHOOLS has the lower index, with
                        ' aliases A1 and A2 from Table_Abbr. The result is then "Left Join Schools
                        ' as A1 (NoLock) On A2.VSchool_No = A1.School_No".
                        lstLeft.Add("School_No") : lstRight.Add("VSchool_No")
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the TEACHERS table second.
            '     Teacher_Key
            Case "TEACHERS"
                ' Under TEACHERS, STUDENTS and STUDENTSWITHTEACHERS match on Teacher_Key, and
                ' CONTACT_KEYS matches Teacher_Key to its Source_Key column. The SCHOOLS label
                ' here takes effect only when TEACHERS sits before SCHOOLS in lclTableList;
                ' otherwise the SCHOOLS branch above answers the pair, with the same School_No
                ' match.
                Select Case tblRight.ToUpper
                    Case "SCHOOLS"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    Case "STUDENTS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Teacher_Key")
                    Case "VISIT_LOG"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "CONTACTS", "ALERTGENERAL", "ALERTNOTES", "ALERTGENERAL", "ALERTNOTES", "ALERTS", "ALLERGIES"
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Source_Key")
                    Case "IHPS", "IHP_NICNOC", "IMMUNIZATIONS", "IMMUNNOTICE", "INJURYILLNESS",
                         "MEDGENERAL", "MEDTRACK", "MEDDOSES", "PROCEDURES", "SCREENINGS"
                    Case "VISIT_MEDS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Teacher_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Teacher_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the STUDENTS table third.
            '     from Teacher_Key, Student_Key
            Case "STUDENTS"
                ' STUDENTS joins to SCHOOLS on School_No and to the per-student tables and views
                ' on Student_Key alone, one column on each side. CONTACTS and the label covering
                ' USERS, LISTS, MED_CODES, MEDSLIST and STATE_IMMUNIZATIONS add nothing, so those
                ' pairs return "".
                Select Case tblRight.ToUpper
                    Case "SCHOOLS"
                        lstLeft.Add("School_No") : lstRight.Add("School_No")
                    Case "VISIT_LOG"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "CONTACTS"
                    Case "ALERTGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTNOTES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTNOTES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALLERGIES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "CONTACT_KEYS"
                        ' CONTACT_KEYS is matched through its Source_Key column rather than a
                        ' Student_Key column. The same Student_Key-to-Source_Key pairing recurs
                        ' under the student-keyed branches below, so the two names differ and are
                        ' lined up by list position only.
                        lstLeft.Add("Student_Key") : lstRight.Add("Source_Key")
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        ' VWHIGHEST_REVNO names its student column Stud_Key. Branches that join a
                        ' Student_Key table to this view therefore pair Student_Key with Stud_Key,
                        ' and the clause reads like "A2.Stud_Key = A1.Student_Key" when there is
                        ' no swap.
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_LOG table fourth.
            '     Student_Key, Visit_No, Revision_No
            Case "VISIT_LOG"
                ' VISIT_LOG joins the per-student tables on Student_Key only. It joins the
                ' visit-level tables on more columns: Student_Key, Visit_No and Revision_No for
                ' VISIT_MEDS, VISIT_PROCS, VISIT_SPECIAL, VISIT_IMPASSESS and VISITSWITHNAMES, and
                ' just Student_Key and Visit_No for VISIT_REVIEW. CONTACTS and the five labels
                ' from USERS on add nothing.
                Select Case tblRight.ToUpper
                    Case "CONTACTS"
                    Case "ALERTGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTNOTES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTNOTES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALERTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "ALLERGIES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Source_Key")
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        ' A worked example with three columns and a swap: the caller passes
                        ' ("Visit_Meds", "Visit_Log") and VISIT_LOG has the lower index. The names
                        ' swap and Reversed becomes True, then this case adds three pairs. With
                        ' alias A1 for Visit_Log and A2 for Visit_Meds, the result is "Left Join
                        ' Visit_Meds as A2 (NoLock) On A1.Student_Key = A2.Student_Key And
                        ' A1.Visit_No = A2.Visit_No And A1.Revision_No = A2.Revision_No".
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_REVIEW"
                        ' VISIT_REVIEW is matched without Revision_No. Each VISIT_LOG row of a
                        ' visit, whatever its Revision_No, therefore meets the VISIT_REVIEW rows
                        ' of that same student and visit.
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        ' The second pair matches VISIT_LOG.Visit_No with the view's Highest_Daily
                        ' column. Suppose VISIT_LOG has the lower index, the call is ("Visit_Log",
                        ' "Highest_Daily_Visit") and the aliases are A1 and A2. There is no swap,
                        ' and the result is "Left Join Visit_Log as A1 (NoLock) On A2.Student_Key
                        ' = A1.Student_Key And A2.Highest_Daily = A1.Visit_No".
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Highest_Daily")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        ' The view uses the names Stud_Key, Vst_No and Rev_No, so the pairs are
                        ' matched by position in the lists, not by name. The three Add calls on
                        ' each line must stay in the same order as the three on the line above.
                        lstRight.Add("Stud_Key") : lstRight.Add("Vst_No") : lstRight.Add("Rev_No")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VWHIGHEST_REVNO View fifth.
            '     Stud_Key, Vst_No, Rev_No
            'Note that ChildNode tables to this View are Visit_Log, Visit_Meds, Visit_Procs, Visite_Special

            Case "VWHIGHEST_REVNO"
                ' The view's branch pairs Stud_Key, Vst_No and Rev_No with Student_Key, Visit_No
                ' and Revision_No. It is reached only when the view sits before its partner in
                ' lclTableList. When VISIT_LOG comes first, the VISIT_LOG branch answers the same
                ' pair with the same pairings on the opposite sides. Because of the Reversed
                ' handling below, either route emits identical ON conditions for the same call.
                Select Case tblRight.ToUpper
                    Case "VISIT_LOG"
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No") : lstLeft.Add("Rev_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No") : lstLeft.Add("Rev_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No") : lstLeft.Add("Rev_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No") : lstLeft.Add("Rev_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No") : lstLeft.Add("Rev_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "ALERTGENERAL"
                        ' To the per-student tables the view joins on Stud_Key alone. Each view
                        ' row therefore meets every partner row with the same student key, not
                        ' just the rows of one visit.
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "ALERTNOTES"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "ALERTS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "ALLERGIES"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Source_Key")
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Stud_Key")
                        lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        ' VISIT_REVIEW takes Stud_Key and Vst_No only, the same two-column rule
                        ' VISIT_LOG uses with that table, so review rows are not matched on a
                        ' revision number.
                        lstLeft.Add("Stud_Key") : lstLeft.Add("Vst_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Stud_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the CONTACTS table sixth.
            '     Contact_Key

            Case "CONTACTS"
                ' CONTACTS links only to CONTACT_KEYS, through Contact_Key on both sides. The
                ' other labels in this branch are empty, so when CONTACTS is the lower-index
                ' table, a pair with any other table returns "".
                Select Case tblRight.ToUpper
                    Case "ALERTGENERAL", "ALERTNOTES", "ALERTS", "ALLERGIES"
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Contact_Key") : lstRight.Add("Contact_Key")
                    Case "IHPS", "IHP_NICNOC", "IMMUNIZATIONS", "IMMUNNOTICE", "INJURYILLNESS",
                         "MEDGENERAL", "MEDTRACK", "MEDDOSES", "PROCEDURES", "SCREENINGS",
                         "VISIT_MEDS", "VISIT_PROCS", "VISIT_SPECIAL", "VISIT_IMPASSESS", "VISIT_REVIEW",
                         "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES", "STUDENTSWITHTEACHERS", "VISITSWITHNAMES",
                         "VWHIGHEST_REVNO", "VWIMMUNZ_DOSES"
                End Select

            'Handle the ALERTS table seventh, relating to Contacts, Students, and upper levels.
            'Using the same Join Clauses as for the CONTACTS Table. . .
            '     Student_Key
            Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                ' One branch serves ALERTS, ALERTGENERAL and ALERTNOTES. Whichever of the three is
                ' the lower-index table joins its partner on Student_Key, except that CONTACT_KEYS
                ' takes Source_Key and VWHIGHEST_REVNO takes Stud_Key. Pairs among the three have
                ' no label here and return "". The VISIT_ tables are joined on Student_Key only,
                ' not on visit number.
                Select Case tblRight.ToUpper
                    Case "ALLERGIES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Source_Key")
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    ' For USERS, LISTS, MED_CODES, MEDSLIST and STATE_IMMUNIZATIONS the lists stay
                    ' empty and the result is "". The branches below repeat this label, but some
                    ' split one of these names out into its own Case with real columns.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the ALLERGIES table eighth.        
            '     Student_Key
            Case "ALLERGIES"
                ' ALLERGIES uses the single-column Student_Key pattern, with Source_Key for
                ' CONTACT_KEYS and Stud_Key for VWHIGHEST_REVNO. Only partners listed in this
                ' branch are covered. Pairs with tables such as STUDENTS or VISIT_LOG depend on
                ' those tables' own branches and on their lower position in lclTableList.
                Select Case tblRight.ToUpper
                    Case "CONTACT_KEYS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Source_Key")
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the Contact_Keys table ninth.
            '     Source_Key
            Case "CONTACT_KEYS"
                ' CONTACT_KEYS supplies Source_Key for every pair in this branch, matched to the
                ' partner's Student_Key, or to Stud_Key for VWHIGHEST_REVNO. With no swap and
                ' aliases A1 and A2, the call ("Contact_Keys", "IHPS") gives "Left Join
                ' Contact_Keys as A1 (NoLock) On A2.Student_Key = A1.Source_Key".
                Select Case tblRight.ToUpper
                    Case "EXTDOCUMENTS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "IHPS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Source_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Source_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the EXTDOCUMENTS table tenth.
            '     Student_Key
            Case "EXTDOCUMENTS"
                ' EXTDOCUMENTS matches its partners on Student_Key, using Stud_Key toward
                ' VWHIGHEST_REVNO; the five labels from USERS add nothing. EXTDOCUMENTS has no
                ' label in the SCHOOLS, TEACHERS or CONTACTS branches. When one of those tables is
                ' the lower-index one, its pair with EXTDOCUMENTS therefore returns "".
                Select Case tblRight.ToUpper
                    Case "IHPS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the IHPS table eleventh.
            '     Student_Key
            Case "IHPS"
                ' IHPS joins each listed partner on one Student_Key pair, with Stud_Key toward
                ' VWHIGHEST_REVNO. With a single shared column, every IHPS row meets every partner
                ' row of the same student, so a student with several rows on both sides yields
                ' their product in the joined result.
                Select Case tblRight.ToUpper
                    Case "IHP_NICNOC"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the IHP_NICNOC table twelfth.
            '     Student_Key
            Case "IHP_NICNOC"
                ' IHP_NICNOC follows the same single-column Student_Key pattern as IHPS, including
                ' Stud_Key for VWHIGHEST_REVNO and an empty result for the five labels from USERS
                ' on.
                Select Case tblRight.ToUpper
                    Case "IMMUNIZATIONS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the IMMUNIZATIONS table thirteenth.
            '     Student_Key
            Case "IMMUNIZATIONS"
                ' IMMUNIZATIONS joins on Student_Key, except toward STATE_IMMUNIZATIONS, which it
                ' matches on Immuniz_Code. That pair is why STATE_IMMUNIZATIONS is left out of the
                ' empty label here, unlike in the neighbouring branches.
                Select Case tblRight.ToUpper
                    Case "IMMUNNOTICE"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                    Case "STATE_IMMUNIZATIONS"
                        ' A worked example: the call ("State_Immunizations", "Immunizations"),
                        ' with IMMUNIZATIONS at the lower index, swaps the names. With alias A1
                        ' for Immunizations and A2 for State_Immunizations, the result is "Left
                        ' Join State_Immunizations as A2 (NoLock) On A1.Immuniz_Code =
                        ' A2.Immuniz_Code".
                        lstLeft.Add("Immuniz_Code") : lstRight.Add("Immuniz_Code")
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the IMMUNNOTICE table fourteenth.
            '     Student_Key
            Case "IMMUNNOTICE"
                ' IMMUNNOTICE joins each listed partner on Student_Key, with Stud_Key toward
                ' VWHIGHEST_REVNO. The five labels from USERS on give "".
                Select Case tblRight.ToUpper
                    Case "INJURYILLNESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the INJURYILLNESS table fifteenth.
            '     Student_Key
            Case "INJURYILLNESS"
                ' INJURYILLNESS follows the same Student_Key pattern, with Stud_Key for
                ' VWHIGHEST_REVNO and nothing for the five labels from USERS on.
                Select Case tblRight.ToUpper
                    Case "MEDGENERAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDTRACK"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the MEDGENERAL table sixteenth.
            '     Student_Key
            Case "MEDGENERAL"
                ' MEDGENERAL joins MEDTRACK, MEDDOSES and VISIT_MEDS on three columns:
                ' Student_Key, Med_Key and Med_No. It joins MEDSLIST on Med_Key alone and the rest
                ' on Student_Key. USERS, LISTS, MED_CODES and STATE_IMMUNIZATIONS add nothing.
                Select Case tblRight.ToUpper
                    Case "MEDTRACK"
                        ' The three Add calls on each side run in the same order, so position n of
                        ' lstLeft meets position n of lstRight. With alias A1 for MedGeneral, A2
                        ' for MedTrack and no swap, the result reads "Left Join MedGeneral as A1
                        ' (NoLock) On A2.Student_Key = A1.Student_Key And A2.Med_Key = A1.Med_Key
                        ' And A2.Med_No = A1.Med_No".
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES"
                    Case "MEDSLIST"
                        ' MEDSLIST is matched on Med_Key only, without Student_Key, so one
                        ' MEDSLIST row can meet rows belonging to any student that carry the same
                        ' Med_Key.
                        lstLeft.Add("Med_Key") : lstRight.Add("Med_Key")
                    Case "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the MEDTRACK table seventeenth.
            '     Student_Key, Med_Key, Med_No
            Case "MEDTRACK"
                ' MEDTRACK joins MEDDOSES and VISIT_MEDS on Student_Key, Med_Key and Med_No,
                ' MEDSLIST on Med_Key, and the remaining listed partners on Student_Key. Only the
                ' first matching label runs, so the order of distinct labels here, such as
                ' VISIT_REVIEW before VISIT_IMPASSESS, does not change any result.
                Select Case tblRight.ToUpper
                    Case "MEDDOSES"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES"
                    Case "MEDSLIST"
                        lstLeft.Add("Med_Key") : lstRight.Add("Med_Key")
                    Case "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the MEDDOSES table eighteenth.
            '     Student_Key, Med_Key, Med_No
            Case "MEDDOSES"
                ' MEDDOSES joins VISIT_MEDS on Student_Key, Med_Key and Med_No, MEDSLIST on
                ' Med_Key, and the other listed partners on Student_Key. USERS, LISTS, MED_CODES
                ' and STATE_IMMUNIZATIONS give "".
                Select Case tblRight.ToUpper
                    Case "PROCEDURES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Med_Key") : lstLeft.Add("Med_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Med_Key") : lstRight.Add("Med_No")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES"
                    Case "MEDSLIST"
                        lstLeft.Add("Med_Key") : lstRight.Add("Med_Key")
                    Case "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the PROCEDURES table nineteenth.
            '     Student_Key
            Case "PROCEDURES"
                ' PROCEDURES joins VISIT_PROCS on Student_Key, Proc_No and Seq_No, not on the
                ' visit columns, and joins everything else it lists on Student_Key alone.
                Select Case tblRight.ToUpper
                    Case "SCREENINGS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        ' With alias A1 for Procedures, A2 for Visit_Procs and no swap, this case
                        ' gives "Left Join Procedures as A1 (NoLock) On A2.Student_Key =
                        ' A1.Student_Key And A2.Proc_No = A1.Proc_No And A2.Seq_No = A1.Seq_No".
                        lstLeft.Add("Student_Key") : lstLeft.Add("Proc_No") : lstLeft.Add("Seq_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Proc_No") : lstRight.Add("Seq_No")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the SCREENINGS table twentieth.
            '     Student_Key
            Case "SCREENINGS"
                ' SCREENINGS joins each listed partner on Student_Key, with Stud_Key toward
                ' VWHIGHEST_REVNO. The visit tables are matched on the student only, not on a
                ' visit number.
                Select Case tblRight.ToUpper
                    Case "VISIT_MEDS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_MEDS table twenty-first.
            '     Student_Key, Visit_No, Revision_No
            Case "VISIT_MEDS"
                ' VISIT_MEDS joins VISIT_PROCS, VISIT_SPECIAL and VISIT_IMPASSESS on Student_Key,
                ' Visit_No and Revision_No, and VISIT_REVIEW on the first two only. It joins
                ' MED_CODES through its Spec_Code column, MEDSLIST on Med_Key, and the remaining
                ' listed partners on Student_Key.
                Select Case tblRight.ToUpper
                    Case "VISIT_PROCS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "USERS", "LISTS"
                    Case "MED_CODES"
                        ' The names differ on the two sides: Spec_Code on VISIT_MEDS meets
                        ' Med_Code on MED_CODES. With no swap and aliases A1 and A2, the call
                        ' ("Visit_Meds", "Med_Codes") gives "Left Join Visit_Meds as A1 (NoLock)
                        ' On A2.Med_Code = A1.Spec_Code".
                        lstLeft.Add("Spec_Code") : lstRight.Add("Med_Code")
                    Case "MEDSLIST"
                        lstLeft.Add("Med_Key") : lstRight.Add("Med_Key")
                    Case "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_PROCS table twenty-second.
            '     Student_Key, Visit_No, Revision_No
            Case "VISIT_PROCS"
                ' VISIT_PROCS joins VISIT_SPECIAL and VISIT_IMPASSESS on the three visit columns,
                ' VISIT_REVIEW on Student_Key and Visit_No, and the views on Student_Key, or
                ' Stud_Key for VWHIGHEST_REVNO.
                Select Case tblRight.ToUpper
                    Case "VISIT_SPECIAL"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_SPECIAL table twenty-third.
            '     Student_Key, Visit_No, Revision_No
            Case "VISIT_SPECIAL"
                ' VISIT_SPECIAL uses the same rules: three visit columns to VISIT_IMPASSESS, two
                ' to VISIT_REVIEW, and Student_Key (Stud_Key for VWHIGHEST_REVNO) to the views.
                Select Case tblRight.ToUpper
                    Case "VISIT_IMPASSESS"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No") : lstLeft.Add("Revision_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No") : lstRight.Add("Revision_No")
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_IMPASSESS table twenty-fourth.
            '     Student_Key, Visit_No, Revision_No
            Case "VISIT_IMPASSESS"
                ' VISIT_IMPASSESS joins VISIT_REVIEW on Student_Key and Visit_No, and the views on
                ' Student_Key, or Stud_Key for VWHIGHEST_REVNO. The five labels from USERS on give
                ' "".
                Select Case tblRight.ToUpper
                    Case "VISIT_REVIEW"
                        lstLeft.Add("Student_Key") : lstLeft.Add("Visit_No")
                        lstRight.Add("Student_Key") : lstRight.Add("Visit_No")
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VISIT_REVIEW table twenty-fifth.
            Case "VISIT_REVIEW"
                ' VISIT_REVIEW matches every listed partner on the student column alone, including
                ' VISITSWITHNAMES and VWHIGHEST_REVNO, unlike the two-column match other visit
                ' tables use with it.
                Select Case tblRight.ToUpper
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the Users table twenty-sixth.
            Case "USERS"
                ' Every label under USERS is empty, so a pair in which USERS is the lower-index
                ' table never produces a join. Its only pairing with columns is School_No under
                ' SCHOOLS, which is reached when SCHOOLS has the lower index.
                Select Case tblRight.ToUpper
                    Case "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                    Case "VISITSWITHNAMES"
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the Lists table twenty-seventh.
            Case "LISTS"
                ' Every label under LISTS is empty as well. As for USERS, its only column pairing
                ' is School_No in the SCHOOLS branch.
                Select Case tblRight.ToUpper
                    Case "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                    Case "VISITSWITHNAMES"
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the Med_Codes table twenty-eighth.
            Case "MED_CODES"
                ' Every label under MED_CODES is empty. Its only column pairing is Med_Code
                ' against Spec_Code in the VISIT_MEDS branch, which needs VISIT_MEDS at the lower
                ' index.
                Select Case tblRight.ToUpper
                    Case "MEDSLIST", "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                    Case "VISITSWITHNAMES"
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the MedsList table twenty-ninth.
            Case "MEDSLIST"
                ' Every label under MEDSLIST is empty. Its column pairings are Med_Key under
                ' MEDGENERAL, MEDTRACK, MEDDOSES and VISIT_MEDS, each reached only when that table
                ' has the lower index.
                Select Case tblRight.ToUpper
                    Case "STATE_IMMUNIZATIONS"
                    Case "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                    Case "VISITSWITHNAMES"
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the State_Immunizations table thirtieth.
            Case "STATE_IMMUNIZATIONS"
                ' Every label under STATE_IMMUNIZATIONS is empty. Its only column pairing is
                ' Immuniz_Code under IMMUNIZATIONS.
                Select Case tblRight.ToUpper
                    Case "HIGHEST_DAILY_VISIT"
                    Case "IMMUNZWITHNAMES"
                    Case "STUDENTSWITHTEACHERS"
                    Case "VISITSWITHNAMES"
                    Case "VWHIGHEST_REVNO"
                    Case "VWIMMUNZ_DOSES"
                End Select

            'Handle the Highest_Daily_Visit View thirty-first.
            Case "HIGHEST_DAILY_VISIT"
                ' HIGHEST_DAILY_VISIT joins the later views on Student_Key alone, or Stud_Key for
                ' VWHIGHEST_REVNO. This differs from the two-column match, including
                ' Highest_Daily, that VISIT_LOG uses with this view.
                Select Case tblRight.ToUpper
                    Case "IMMUNZWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the ImmunZWithNames View thirty-second.
            Case "IMMUNZWITHNAMES"
                ' IMMUNZWITHNAMES joins the other views on the student column only, except toward
                ' VWIMMUNZ_DOSES, where a second column pair is added.
                Select Case tblRight.ToUpper
                    Case "STUDENTSWITHTEACHERS"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        ' Student_Key and Immuniz_Code together tie each row to one student and
                        ' one immunization code. With no swap and aliases A1 and A2, the result is
                        ' "Left Join ImmunzWithNames as A1 (NoLock) On A2.Student_Key =
                        ' A1.Student_Key And A2.Immuniz_Code = A1.Immuniz_Code".
                        lstLeft.Add("Student_Key") : lstLeft.Add("Immuniz_Code")
                        lstRight.Add("Student_Key") : lstRight.Add("Immuniz_Code")
                End Select

            'Handle the StudentsWithTeachers View thirty-third.
            Case "STUDENTSWITHTEACHERS"
                ' STUDENTSWITHTEACHERS joins the remaining views on Student_Key, using Stud_Key on
                ' the VWHIGHEST_REVNO side.
                Select Case tblRight.ToUpper
                    Case "VISITSWITHNAMES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VisitsWithNames View thirty-fourth.
            Case "VISITSWITHNAMES"
                ' VISITSWITHNAMES joins the two remaining views on the student column only. There
                ' is no visit-number pair here, even toward VWHIGHEST_REVNO.
                Select Case tblRight.ToUpper
                    Case "VWHIGHEST_REVNO"
                        lstLeft.Add("Student_Key") : lstRight.Add("Stud_Key")
                    Case "VWIMMUNZ_DOSES"
                        lstLeft.Add("Student_Key") : lstRight.Add("Student_Key")
                End Select

            'Handle the VwImmunz_Doses View thirty-sixth.
            Case "VWIMMUNZ_DOSES"
            'Nothing to Join here.

        End Select

        ' Every unmatched case arrives here with empty lists: an unlisted pair, an empty label, or
        ' a left name with no branch. The function then returns the "" stored at the start, before
        ' Table_Abbr is ever called.
        If lstLeft.Count = 0 Then Return Get_Join_Clause

        ' Table_Abbr is called with the names after any swap, so Abbr1 is the alias of the
        ' lower-index table and Abbr2 that of the higher-index one, each spelled as the caller
        ' passed it.
        Abbr1 = Share_Rpts.Table_Abbr(tblLeft)
        Abbr2 = Share_Rpts.Table_Abbr(tblRight)

        ' Both branches below produce the same shape. The caller's original tblLeft is named after
        ' Left Join, and each condition puts the alias of the caller's tblRight on the left of the
        ' equals sign. The swap therefore changes which branch of the Select Case supplied the
        ' columns, but not how the clause reads.
        If Reversed Then

            ' After the swap, tblRight holds the caller's tblLeft, so that table is the one
            ' joined. (NoLock) is a SQL Server table hint: the joined table is read without taking
            ' shared locks, so rows not yet committed can appear in the result.
            strJoin = "Left Join " & tblRight & " as " & Abbr2 & " (NoLock) On"

            ' The loop is bounded by lstRight.Count. With n column pairs it writes n conditions
            ' joined by n - 1 "And" words; a single pair gives no "And" at all.
            For ixDx = 0 To lstRight.Count - 1
                If ixDx > 0 Then strJoin = strJoin & " And"
                ' Here Abbr1 is the alias of the caller's tblRight, so it is written first, and
                ' lstLeft supplies that table's columns.
                strJoin = strJoin & " " & Abbr1 & "." & lstLeft(ixDx) & " = " & Abbr2 & "." & lstRight(ixDx)
            Next

        Else

            ' With no swap, tblLeft is still the caller's tblLeft and is the table joined, under
            ' alias Abbr1.
            strJoin = "Left Join " & tblLeft & " as " & Abbr1 & " (NoLock) On"

            For ixDx = 0 To lstRight.Count - 1
                If ixDx > 0 Then strJoin = strJoin & " And"
                ' Abbr2, the caller's tblRight, is written first, matching the operand order of
                ' the reversed branch. For example, one pair gives "Left Join T as A1 (NoLock) On
                ' A2.Student_Key = A1.Student_Key".
                strJoin = strJoin & " " & Abbr2 & "." & lstRight(ixDx) & " = " & Abbr1 & "." & lstLeft(ixDx)
            Next

        End If

        ' Returns the built clause. This is the only exit that gives a non-empty string, and it is
        ' reached only after at least one column pair was added.
        Return strJoin

    End Function

#End Region

End Class
