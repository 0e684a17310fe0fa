' Works out which tables a query must join, and in what order, from a main table and a list of
' wanted tables. It also holds a small tally class for one teacher. Get_Table_List supplies the
' fixed set of table names. Get_Tables_Needed reorders the caller's list so the main table comes
' first, calls AddOrOrder, flags tables that canJoinTables links to another, and fills gaps with
' Find_LinkingTable. It then builds a flat list of parent, child pairs from hard-coded parent
' rules and reorders the pairs so a table is reached before any pair that leaves it. The caller's
' collection is changed in place, an empty result means the tables cannot be joined, and Option
' Compare Text makes string = tests case-insensitive while Collection.Contains and String.Contains
' stay case-sensitive.
Option Compare Text
Imports System.Collections.ObjectModel
Partial Public Class clsSQL_Tables

#Region "Function Table --------------------------------------------------"

    ''' <summary>
    ''' Lists all tables used in DB
    ''' </summary>
    ''' <returns></returns>
    Function Get_Table_List() As List(Of String)
        ' A new list is built on every call, so callers may change the returned list freely; the
        ' trailing numbers are running counts of entries, which end at 37.
        Return New List(Of String) From {
                    "SCHOOLS",
                    "TEACHERS",
                    "STUDENTS",       '3
                    "VWHIGHEST_REVNO",
                    "VISIT_LOG",      '5
                    "CONTACTS",
                    "ALERTGENERAL",
                    "ALERTNOTES",
                    "ALERTS",
                    "ALLERGIES",      '10
                    "CONTACT_KEYS",
                    "EXTDOCUMENTS",
                    "IHPS",
                    "IHP_NICNOC",
                    "IMMUNIZATIONS",  '15
                    "IMMUNNOTICE",
                    "INJURYILLNESS",
                    "MEDGENERAL",
                    "MEDTRACK",
                    "MEDDOSES",  '20
                    "PROCEDURES",
                    "SCREENINGS",
                    "VISIT_MEDS",
                    "VISIT_PROCS",
                    "VISIT_SPECIAL",  '25
                    "VISIT_IMPASSESS",
                    "VISIT_REVIEW",
                    "USERS",
                    "LISTS",
                    "MED_CODES",  '30
                    "MEDSLIST",
                    "STATE_IMMUNIZATIONS",
                    "HIGHEST_DAILY_VISIT",
                    "IMMUNZWITHNAMES",
                    "STUDENTSWITHTEACHERS",
                    "VISITSWITHNAMES",
                    "VWIMMUNZ_DOSES"
                    }
    End Function

    ''' <summary>
    ''' Given a list of tables, determine which other tables also needed
    '''     to join from main table (first in list) to all other tables
    ''' </summary>
    ''' <param name="tblList">List of Table Names</param>
    ''' <returns>Otherwise all the initial tables needed</returns>
    Public Function Get_Tables_Needed(ByRef tblList As Collection(Of String)) _
                                      As Collection(Of String)

        ' An empty list gives an empty result instead of failing on tblList(0). Otherwise the
        ' first entry becomes the main table and the same collection is passed on, so the caller
        ' sees the overload's inserts and removals.
        If tblList.Count = 0 Then Return New Collection(Of String)
        Return Get_Tables_Needed(tblList(0), tblList)

    End Function

    ''' <summary>
    ''' Verify if the tables in the list can be joined
    ''' </summary>
    ''' <param name="mainTbl"></param>
    ''' <param name="tblList"></param>
    ''' <returns>All tables needed plus an empty collection is invalid join</returns>
    Public Function Get_Tables_Needed(ByVal mainTbl As String,
                                      ByRef tblList As Collection(Of String)) _
                                      As Collection(Of String)


        ' This stays empty until the pair-building loop further down, so every early Return
        ' tblsToInclude before that loop reports a failed join as an empty collection.
        Dim tblsToInclude As New Collection(Of String)
        mainTbl = mainTbl.Trim
        If mainTbl.Length = 0 Then Return tblsToInclude
        ' With nothing else to join, the main table alone is the answer.
        If tblList.Count = 0 Then
            tblsToInclude.Add(mainTbl)
            Return tblsToInclude
        End If

        ' Moves the main table to index 0 without duplicating it. Contains and Remove compare
        ' ordinally, so a copy with different case stays in the list alongside the inserted name.
        If tblList.Contains(mainTbl) Then
            tblList.Remove(mainTbl)
            ' If the main table was the only entry, the caller's own collection is returned
            ' holding just that name.
            If tblList.Count = 0 Then
                tblList.Add(mainTbl)
                Return tblList
            End If
            tblList.Insert(0, mainTbl)
        Else
            tblList.Insert(0, mainTbl)
        End If

        'Add linking tables
        AddOrOrder(tblList)


        ' lstTbl holds one flag per position in tblList: a blank until the table is found joinable
        ' to some other listed table, then Y.
        Dim lstTbl As New List(Of String)
        Dim strTable As String
        For ii = 0 To tblList.Count - 1
            lstTbl.Add(" ")
        Next

        ' Each unordered pair is tested once, because jj starts past ii, so the ii <> jj check
        ' always holds. Both tables of a joinable pair are flagged, and the outer loop stops early
        ' once no blank flag remains.
        For ii As Integer = 0 To tblList.Count - 1
            For jj = ii + 1 To tblList.Count - 1
                If ii <> jj AndAlso canJoinTables(tblList(ii), tblList(jj)) Then
                    lstTbl(ii) = "Y"
                    lstTbl(jj) = "Y"
                End If
            Next
            If Not lstTbl.Contains(" ") Then Exit For
        Next

        ' Walks backwards, so inserting a linking table at ii only shifts entries already visited.
        ' Each unflagged table gets a linking table from Find_LinkingTable; if none comes back,
        ' the still-empty tblsToInclude is returned as a failed join.
        For ii = tblList.Count - 1 To 0 Step -1
            If lstTbl(ii) <> "Y" Then
                strTable = Find_LinkingTable(tblList(ii), tblList)
                If strTable.Length = 0 Then Return tblsToInclude
                lstTbl(ii) = "Y"
                ' A new linking table goes just before the table it serves, and a Y flag is
                ' inserted at the same index so lstTbl and tblList stay aligned.
                If Not tblList.Contains(strTable) Then
                    lstTbl.Insert(ii, "Y")
                    If ii <= tblList.Count - 1 Then   'It should
                        tblList.Insert(ii, strTable)
                    Else
                        tblList.Add(strTable)
                    End If
                End If
            End If
        Next

        ' With the main table plus at most one other, the list itself is returned instead of a
        ' pair list.
        If tblList.Count < 3 Then Return tblList

        'Ok, on our tableList, there should be at least 1 link table between each table
        For ii = 1 To tblList.Count - 1
            ' Wrapping the upper-cased name in pipes lets the ordinal String.Contains checks below
            ' match whole names only, never part of a longer name in the pipe-separated lists.
            strTable = "|" & tblList(ii).ToUpper & "|"     'Main table, so find tables to join to it
            If Not tblsToInclude.Contains(tblList(ii)) Then  'Don't bother if already there
                ' Each branch picks the first candidate parent that is either the main table
                ' (case-insensitive =) or already in tblsToInclude (case-sensitive Contains), then
                ' appends parent and child. If no candidate fits, or the table is in no branch, an
                ' empty collection is returned. For example, if the earlier steps leave Students,
                ' Allergies, Schools, then both Allergies and Schools take Students, giving
                ' Students, Allergies, Students, Schools.
                If "|ALERTGENERAL|ALERTNOTES|ALERTS|ALLERGIES|CONTACT_KEYS|EXTDOCUMENTS|IHPS|IMMUNIZATIONS|IMMUNNOTICE|INJURYILLNESS|MEDGENERAL|PROCEDURES|SCREENINGS|TEACHERS|VISIT_LOG|".Contains(strTable) Then
                    ''These tables are directly connected to Student
                    If tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "vwHighest_Revno" OrElse tblsToInclude.Contains("vwHighest_Revno") Then
                        tblsToInclude.Add("vwHighest_Revno")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Visit_Log" OrElse tblsToInclude.Contains("Visit_Log") Then
                        tblsToInclude.Add("Visit_Log")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Screenings" OrElse tblsToInclude.Contains("Screenings") Then
                        tblsToInclude.Add("Screenings")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "MedGeneral" OrElse tblsToInclude.Contains("MedGeneral") Then
                        tblsToInclude.Add("MedGeneral")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "ImmunNotice" OrElse tblsToInclude.Contains("ImmunNotice") Then
                        tblsToInclude.Add("ImmunNotice")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf strTable = "|STUDENTS|" Then
                    If tblList(0) = "Visit_Log" OrElse tblsToInclude.Contains("Visit_Log") Then
                        tblsToInclude.Add("Visit_Log")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Screenings" OrElse tblsToInclude.Contains("Screenings") Then
                        tblsToInclude.Add("Screenings")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "MedGeneral" OrElse tblsToInclude.Contains("MedGeneral") Then
                        tblsToInclude.Add("MedGeneral")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "ImmunNotice" OrElse tblsToInclude.Contains("ImmunNotice") Then
                        tblsToInclude.Add("ImmunNotice")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf strTable = "|SCHOOLS|" Then
                    If tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Visit_Log" OrElse tblsToInclude.Contains("Visit_Log") Then
                        tblsToInclude.Add("Visit_Log")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Teachers" OrElse tblsToInclude.Contains("Teachers") Then
                        tblsToInclude.Add("Teachers")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Screenings" OrElse tblsToInclude.Contains("Screenings") Then
                        tblsToInclude.Add("Screenings")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "IHPs" OrElse tblsToInclude.Contains("IHPs") Then
                        tblsToInclude.Add("IHPs")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Users" OrElse tblsToInclude.Contains("Users") Then
                        tblsToInclude.Add("Users")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf strTable = "|CONTACTS|" Then
                    If tblList(0) = "Contact_Keys" OrElse tblsToInclude.Contains("Contact_Keys") Then
                        tblsToInclude.Add("Contact_Keys")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf strTable = "|IHP_NICNOC|" Then
                    If tblList(0) = "IHPs" OrElse tblsToInclude.Contains("IHPs") Then
                        tblsToInclude.Add("IHPs")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf "|MEDDOSES|MEDTRACK|".Contains(strTable) Then
                    If tblList(0) = "MedGeneral" OrElse tblsToInclude.Contains("MedGeneral") Then
                        tblsToInclude.Add("MedGeneral")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "ImmunNotice" OrElse tblsToInclude.Contains("ImmunNotice") Then
                        tblsToInclude.Add("ImmunNotice")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf strTable = "|STATE_IMMUNIZATIONS|" Then
                    If tblList(0) = "Immunizations" OrElse tblsToInclude.Contains("Immunizations") Then
                        tblsToInclude.Add("Immunizations")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        ' Students reaches State_Immunizations through Immunizations, so two pairs
                        ' are appended: Students, Immunizations and Immunizations,
                        ' State_Immunizations.
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add("Immunizations")
                        tblsToInclude.Add("Immunizations")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf "|VISIT_MEDS|VISIT_NICNOC|VISIT_PROCS|VISIT_SPECIAL|VISIT_IMPASSESS|VISIT_REVIEW|VWHIGHEST_REVNO|".Contains(strTable) Then
                    If tblList(0) = "Visit_Log" OrElse tblsToInclude.Contains("Visit_Log") Then
                        tblsToInclude.Add("Visit_Log")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Students" OrElse tblsToInclude.Contains("Students") Then
                        tblsToInclude.Add("Students")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "MedGeneral" OrElse tblsToInclude.Contains("MedGeneral") Then
                        tblsToInclude.Add("MedGeneral")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "ImmunNotice" OrElse tblsToInclude.Contains("ImmunNotice") Then
                        tblsToInclude.Add("ImmunNotice")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf "|MEDSLIST|".Contains(strTable) Then
                    If tblList(0) = "MedGeneral" OrElse tblsToInclude.Contains("MedGeneral") Then
                        tblsToInclude.Add("MedGeneral")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "MedDoses" OrElse tblsToInclude.Contains("MedDoses") Then
                        tblsToInclude.Add("MedDoses")
                        tblsToInclude.Add(tblList(ii))
                    ElseIf tblList(0) = "Visit_Meds" OrElse tblsToInclude.Contains("Visit_Meds") Then
                        tblsToInclude.Add("Visit_Meds")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If
                ElseIf "|MED_CODES|".Contains(strTable) Then
                    If tblList(0) = "Visit_Meds" OrElse tblsToInclude.Contains("Visit_Meds") Then
                        tblsToInclude.Add("Visit_Meds")
                        tblsToInclude.Add(tblList(ii))
                    Else
                        Return New Collection(Of String)
                    End If

                Else
                    Return New Collection(Of String)
                End If
            End If
        Next

        ' If no pair mentions the main table, it is paired at the front with the first table in
        ' tblList that canJoinTables links to it. If no table links to it, nothing is added.
        If Not tblsToInclude.Contains(mainTbl, StringComparer.OrdinalIgnoreCase) Then

            For ii = 1 To tblList.Count - 1
                If canJoinTables(tblList(0), tblList(ii)) Then
                    tblsToInclude.Insert(0, tblList(ii))
                    tblsToInclude.Insert(0, tblList(0))
                    Exit For
                End If
            Next
        End If

        'We now have at least 2 tables in our collection include list
        'Now make sure that a table does not join from one table,
        'and then from another table further down the list
        'Ex: A>B>C>B, B cannot be moved so move C, it takes along:  A>C>B>C
bGOTO_A:

        ' tblsToInclude is read as pairs at even and odd indexes. lstUsed collects the tables
        ' already placed, seeded with the first pair, and the loop checks the left table of each
        ' later pair.
        Dim lstUsed As New List(Of String)
        lstUsed.Add(tblsToInclude(0))
        lstUsed.Add(tblsToInclude(1))
        For ii = 2 To tblsToInclude.Count - 2 Step 2
            strTable = tblsToInclude(ii)
            If lstUsed.Contains(strTable) Then
                ' If a pair's left table was already placed but its right one was not, the two
                ' swap places. In the example above, Students, Schools becomes Schools, Students,
                ' giving Students, Allergies, Schools, Students.
                If Not lstUsed.Contains(tblsToInclude(ii + 1)) Then   'Was already here
                    tblsToInclude.Insert(ii, tblsToInclude(ii + 1))
                    tblsToInclude.RemoveAt(ii + 2)
                    strTable = tblsToInclude(ii)
                End If
            End If
            If Not lstUsed.Contains(strTable) Then
                lstUsed.Add(strTable)
                ' When the newly placed table is the right side of a later pair, that whole pair
                ' moves to index ii, ahead of the pair leaving the table, and the scan restarts
                ' with a fresh lstUsed. With A, B, C, D, B, C, the pair B, C at index 4 moves to
                ' index 2, giving A, B, B, C, C, D.
                For jj = 1 To tblsToInclude.Count - 1 Step 2
                    If strTable = tblsToInclude(jj) Then
                        If ii > jj Then Exit For  'Already see this OK
                        ' After the first Insert every later entry shifts up by one, so index jj +
                        ' 1 then holds the table that was at jj. The two RemoveAt(jj + 1) calls
                        ' then delete the old copies of both tables.
                        tblsToInclude.Insert(ii, tblsToInclude(jj - 1))
                        tblsToInclude.Insert(ii + 1, tblsToInclude(jj + 1))
                        tblsToInclude.RemoveAt(jj + 1)
                        tblsToInclude.RemoveAt(jj + 1)

                        GoTo bGOTO_A
                    End If
                Next
            End If
        Next


        Return tblsToInclude

    End Function
#End Region 'Function Table

End Class
''' <summary>
''' A Teacher's complaint
''' </summary>
Public Class clsTchrCmplnt
    Public School_No As Short = 0
    Public Grade As Short = -9
    Public Teacher_Name As String = ""
    Public NumStuds As Integer = 0
    ''' <summary>
    ''' Both collections are created with each instance, so callers can add to them at once; nothing
    ''' in the class ties an entry in Complaints to one in NumComplaints.
    ''' </summary>
    Public Complaints As New Collection(Of String)
    Public NumComplaints As New Collection(Of Integer)

End Class
