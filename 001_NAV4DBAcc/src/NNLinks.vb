Option Strict Off
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.Data.SqlClient

''' <summary>
''' Holds a snapshot of the usable diagnosis-outcome-intervention links, read once when the object
''' is built. Changes made later with Update_Usage show only in a new instance.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class NNLinks

    'NNLinks
    '   This contains info on the links between Diagnoses-Outcomes-Interventions
    '
    '   It is instantiated by the Nursing Diagnosis Pg & Nursing Interventions Pg.
    '   It is also instantiated by the Back-up object to
    '       run the NIC/NOC backup. Once it has been saved, the backup code
    '       runs it with the saved activities & indicators to get the backup
    '       objects.

    Private nn_levels As List(Of Integer)       'Includes all levels
    '   (0)Diag_:Out_No (begin, end)
    '   (1)Out_:Intv_No (begin, end)
    '   (2)Out_:Ind_No (begin, end)
    Private nn_locations As List(Of Integer)    'Includes all levels
    ''' <summary>
    ''' nn_codes holds the child codes of all three levels back to back. nn_locations holds (parent
    ''' code, end index) pairs, and each end index is exclusive. A group starts at the end index of
    ''' the pair before it, or at 0 for the first pair. nn_levels(k) is the count of nn_locations
    ''' entries up to the end of level k.
    ''' </summary>
    Private nn_codes As List(Of Integer)

    ''' <summary>
    ''' Filled by the second pass of the constructor and used only to filter the cods in GetNumList
    ''' when justUsable is set.
    ''' </summary>
    Private nn_UsableDiags As List(Of Integer)
    Private nn_UsableOutcomes As List(Of Integer)

    ''' <summary>
    ''' Example: Diagnoses 5 and 7 give nn_codes = [5, 7] and pairs (8888, 2), so nn_levels = [2].
    ''' Links (5,10), (5,11), (7,12) then add codes at indexes 2, 3 and 4. They also add pairs (5,
    ''' 4) and (7, 5), so nn_levels = [2, 6].
    ''' </summary>
    Public Sub New()

        Dim Le As Integer
        Dim Ll As Integer
        Dim J As Integer

        Dim SQLStr As String = ""
        Dim ChkValIn As Boolean
        Dim tmpCod1 As Integer
        Dim tmpCod2 As Integer
        Dim tmpCod3 As Integer

        Dim rs As SqlDataReader = Nothing

        Try
            'Initialize
            nn_levels = New List(Of Integer)
            nn_locations = New List(Of Integer)
            nn_codes = New List(Of Integer)
            nn_UsableDiags = New List(Of Integer)
            nn_UsableOutcomes = New List(Of Integer)

            ' Le and Ll are never reset between levels, so every end index is a global position in
            ' nn_codes and every nn_levels value is cumulative.
            Le = 0
            Ll = 0

            'Level-2 loop. Fill the codes array with ALL nursing diagnoses, outcomes, interventions
            For J = 0 To 2
                'Get the info for the level (All)
                Select Case J
                    Case 0
                        ' Every diagnosis gets the same fixed parent code, so level 0 forms a
                        ' single group that holds all diagnoses.
                        SQLStr = "SELECT 8888, Diagnosis_No"
                        SQLStr = SQLStr & " FROM Diagnoses"
                    Case 1
                        SQLStr = "SELECT Diagnosis_No, Outcome_No"
                        SQLStr = SQLStr & " FROM Diag2Outc"
                        SQLStr = SQLStr & " Where Use_It <> 0"
                        ' The ordering is required. A group ends whenever the parent code changes,
                        ' so rows for one parent must come back together.
                        SQLStr = SQLStr & " Order by Diagnosis_No, Outcome_No"
                    Case 2
                        SQLStr = "SELECT Outcome_No, Intervention_No"
                        SQLStr = SQLStr & " FROM Outc2Intv"
                        SQLStr = SQLStr & " Where Use_It <> 0"
                        SQLStr = SQLStr & " Order by Outcome_No, Intervention_No"
                End Select
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                'Now, run thru the recordset
                ChkValIn = True
                If rs.HasRows Then
                    While rs.Read
                        'Get the next record
                        If ChkValIn Then
                            ' Reset for each level so the first row of a level seeds the current
                            ' parent code.
                            ChkValIn = False
                            tmpCod1 = CatchNullI(rs, 0)
                        End If
                        Le = Le + 1
                        tmpCod2 = CatchNullI(rs, 1)
                        nn_codes.Add(tmpCod2)
                        tmpCod3 = CatchNullI(rs, 0)
                        ' Le already counts the current row, so Le - 1 is where the new parent's
                        ' group begins. That is also the exclusive end of the previous group.
                        If Not (tmpCod1 = tmpCod3) Then
                            'Go on to a new diagnosis. Post the value
                            nn_locations.Add(tmpCod1)
                            nn_locations.Add(Le - 1)
                            tmpCod1 = tmpCod3
                            Ll = Ll + 2
                        End If
                    End While
                End If
                DB_Access.CloseDataReader(rs)

                'After entire database is read, must post last entry
                '   It has same code as before, but different location.
                nn_locations.Add(tmpCod1)
                ' This closes the last group of the level. If a level returns no rows, this pair
                ' repeats the parent code left over from the previous level, with an end equal to
                ' that level's end.
                nn_locations.Add(Le)
                ' Ll tracks nn_locations.Count. nn_levels(k) - 1 is therefore the index of the
                ' last end value of level k.
                Ll = Ll + 2

                'Get the loc to the level
                nn_levels.Add(Ll)
            Next J

            'Get usable Diag/Outc
            For J = 0 To 1
                Select Case J
                    Case 0
                        ' A diagnosis counts as usable only if it has a used outcome link, and
                        ' that outcome also has at least one used intervention link.
                        SQLStr = "Select Distinct Diagnosis_No From Diag2Outc"
                        SQLStr = SQLStr & " Where Use_It <> 0"

                        SQLStr = SQLStr & " And Outcome_No IN (Select Distinct Outcome_No From Outc2Intv"
                        SQLStr = SQLStr & " Where Use_It <> 0)"

                        SQLStr = SQLStr & " Order By Diagnosis_No"
                    Case 1
                        SQLStr = "Select Distinct Outcome_No From Outc2Intv"
                        SQLStr = SQLStr & " Where Use_It <> 0"
                        SQLStr = SQLStr & " Order By Outcome_No"
                End Select
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                'Run thru the recordset & add
                If rs.HasRows Then
                    While rs.Read
                        'Get the next record
                        tmpCod1 = CatchNullI(rs, 0)
                        Select Case J
                            Case 0 : nn_UsableDiags.Add(tmpCod1)
                            Case 1 : nn_UsableOutcomes.Add(tmpCod1)
                        End Select
                    End While
                End If
                DB_Access.CloseDataReader(rs)
            Next J

        Catch ex As Exception
            ' If HandleError returns True, the exception is rethrown. Otherwise construction
            ' finishes, and the lists may be only partly filled.
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235106,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:New") Then Throw

        Finally
            ' Closes a reader left open when a query throws partway through a read.
            DB_Access.CloseDataReader(rs)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the three-argument form with no usability filtering.
    ''' </summary>
    Public Function GetNumList(ByVal typ As NN_Type, ByVal cods As Collection(Of Integer)) As Collection(Of Integer)
        Return GetNumList(typ, cods, False)
    End Function

    ''' <summary>
    ''' Returns the child codes of the given parent codes, without duplicates, in the order they are
    ''' stored. For activities and indicators, it returns flat (cod1, cod2) pairs in query order
    ''' instead.
    ''' </summary>
    Public Function GetNumList(ByVal typ As NN_Type, ByVal cods As Collection(Of Integer),
                               ByVal justUsable As Boolean) As Collection(Of Integer)

        'GetNumList
        '   This returns a collection of numometer numbers for the particular
        '       type of information desired, for particular parent values.

        'Inputs:
        '   typ : What are we finding numbers for
        '   cods(i) : Contains the condensed list of values
        '       Interventions have the outcome preceding them.
        '           It also must be reduced to just the interventions for all outcomes specified.
        '       Activities have the intervention & activity
        '           Reduce only to the values for those selected interventions
        '       Indicators have the outcome & indicator
        '           Activities must similarly be reduced

        'Returns:
        '   Colec of indexes that give locations.

        Dim i As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer
        Dim typNum As Integer
        Dim J As Integer

        Dim SQLStr As String = ""
        Dim tmpStr As String = ""
        Dim tmpInt As Integer

        Dim levls As Collection(Of Integer) = Nothing
        Dim colec As Collection(Of Integer) = Nothing
        Dim rtnColec As New Collection(Of Integer)
        Dim rs As SqlDataReader = Nothing

        'Initialize
        Try
            'Calculations
            Select Case typ
                Case NN_Type.nn_Complaint
                    'Nbr of items fixed at the intervention level
                    '   Copy the intervention codes to the return collec
                    For J = 0 To cods.Count - 1
                        ' Complaint codes are passed back unchanged, and no lookup is done.
                        rtnColec.Add(cods(J))
                    Next J
                    Return rtnColec
                Case NN_Type.nn_Diagnosis
                    L1 = 0
                    ' Level 0 spans nn_locations from 0 to the last end index of level 0.
                    L2 = nn_levels(0) - 1
                    typNum = 2
                    If justUsable Then
                        'Change cods to just the usable list
                        colec = New Collection(Of Integer)
                        ' The reverse walk does not change the result, because colec is only used
                        ' with Contains.
                        For J = cods.Count - 1 To 0 Step -1
                            If nn_UsableDiags.Contains(cods(J)) Then colec.Add(cods(J))
                        Next J
                    Else
                        colec = cods
                    End If
                Case NN_Type.nn_Outcome
                    L1 = nn_levels(0)
                    L2 = nn_levels(1) - 1
                    typNum = 2
                    If justUsable Then
                        'Change cods to just the usable list
                        colec = New Collection(Of Integer)
                        For J = cods.Count - 1 To 0 Step -1
                            ' The parents of outcomes are diagnoses, so the diagnosis usability
                            ' list is the filter here.
                            If nn_UsableDiags.Contains(cods(J)) Then colec.Add(cods(J))
                        Next J
                    Else
                        colec = cods
                    End If
                Case NN_Type.nn_Intervention
                    L1 = nn_levels(1)
                    L2 = nn_levels(2) - 1
                    typNum = 3
                    If justUsable Then
                        'Change cods to just the usable list
                        colec = New Collection(Of Integer)
                        ' cods holds pairs, so only even positions are tested. A 0 is added to
                        ' keep the two-value shape.
                        For J = cods.Count - 2 To 0 Step -2
                            If nn_UsableOutcomes.Contains(cods(J)) Then
                                colec.Add(cods(J))
                                colec.Add(0)
                            End If
                        Next J
                    Else
                        colec = cods
                    End If
                Case NN_Type.nn_Activity, NN_Type.nn_Indicator
                    'cods only contains the outcome & indicator
                    tmpStr = ""
                    ' Only the even positions of cods are used. The value that follows each one is
                    ' ignored here.
                    For J = 0 To cods.Count - 2 Step 2
                        If J > 0 Then tmpStr = tmpStr & ", "
                        tmpStr = tmpStr & cods(J).ToString
                    Next J
                    ' With no codes there is no query, and an empty collection is returned.
                    If tmpStr.Length = 0 Then
                        SQLStr = ""
                        'Cant get info if no interventions chosen
                    Else
                        'Get the appropriate sql strings.
                        '   Get the activity records.
                        If typ = NN_Type.nn_Activity Then
                            SQLStr = "Select Intervention_No as cod1, Activity_No as cod2"
                            SQLStr = SQLStr & " From Activities (Nolock)"
                            SQLStr = SQLStr & " Where Use_It <> 0"
                            If tmpStr.Length > 0 Then
                                SQLStr = SQLStr & " AND Intervention_No IN (" & tmpStr & ")"
                            End If
                            SQLStr = SQLStr & " Order By cod1, cod2"
                        Else
                            SQLStr = "Select Outcome_No as cod1, Indicator_No as cod2"
                            SQLStr = SQLStr & " From Indicators (Nolock)"
                            SQLStr = SQLStr & " Where Use_It <> 0"
                            If cods.Count > 0 Then
                                SQLStr = SQLStr & " AND Outcome_No IN (" & tmpStr & ")"
                            End If
                            SQLStr = SQLStr & " Order By cod1, cod2"
                        End If
                    End If
                    ' typNum 1 means the result comes straight from the query rows.
                    typNum = 1
            End Select

            'Determine whether to pull info from the whole database
            '   or some range of items
            If typNum = 0 Then
                For i = L1 To L2 Step 2
                    tmpInt = nn_locations(i)
                    rtnColec.Add(tmpInt)
                Next i
            ElseIf typNum = 1 Then
                'Get the info
                If SQLStr.Length > 0 Then
                    rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                    'Read the items into the colec
                    If rs.HasRows Then
                        While rs.Read
                            tmpInt = CatchNullI(rs, 0)
                            rtnColec.Add(tmpInt)
                            tmpInt = CatchNullI(rs, 1)
                            rtnColec.Add(tmpInt)
                        End While
                    End If

                    SafeNativeMethods.Do_Events()
                End If
            Else
                'colec contains a list of codes that yield an index
                levls = New Collection(Of Integer)
                ' With no parent codes, the range covers the whole level. It starts at the end
                ' index of the previous level's last pair.
                If cods.Count = 0 Then
                    '   No cods selected. Get indexes for all of them
                    If L1 = 0 Then
                        levls.Add(0)
                    Else
                        levls.Add(nn_locations(L1 - 1))
                    End If
                    levls.Add(nn_locations(L2))
                Else
                    'colec has an extra value attached to it.
                    '   Eliminate it & remove those we dont want to look for
                    If typNum = 3 Then
                        colec = New Collection(Of Integer)
                        For i = 0 To cods.Count - 2 Step 2
                            tmpInt = cods(i)
                            colec.Add(tmpInt)
                        Next i
                    ElseIf typNum = 2 Then
                        'for Level 0,1: All values have already been added
                    Else
                        colec = cods
                    End If

                    'Run thru the entire recordset
                    SafeNativeMethods.Do_Events()

                    ' Even indexes are parent codes, and the odd index that follows holds that
                    ' group's end. Only the very first pair, i = 0, starts at position 0.
                    For i = L1 To L2 - 1 Step 2
                        If colec.Contains(nn_locations(i)) Then
                            If i = 0 Then
                                levls.Add(0)
                            Else
                                levls.Add(nn_locations(i - 1))
                            End If
                            levls.Add(nn_locations(i + 1))
                        End If
                    Next i
                    SafeNativeMethods.Do_Events()
                End If

                'Now, travel the indexes & separate out the numbers
                If levls.Count > 0 Then
                    For L3 = 0 To levls.Count - 2 Step 2
                        J = levls(L3)
                        For i = J To levls(L3 + 1) - 1
                            tmpInt = nn_codes(i)
                            ' A child linked under several parents is returned once, at its first
                            ' position.
                            If Not (rtnColec.Contains(tmpInt)) Then
                                rtnColec.Add(tmpInt)
                            End If
                        Next i
                    Next L3
                End If
            End If

        Catch ex As Exception
            ' If the error is not rethrown, whatever was collected so far is returned.
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235107,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:GetNumList") Then Throw

        Finally
            'Free up cursor
            DB_Access.CloseDataReader(rs)
        End Try

        Return rtnColec

    End Function

    Public Shared Function GetText(ByVal typ As NN_Type, ByVal cod1 As Integer) As String
        ' cod2 = -1 fails the cod2 > 0 checks, so this form returns "" for activities and
        ' indicators.
        Return GetText(typ, cod1, -1)
    End Function

    ''' <summary>
    ''' Returns "" if the code is not positive, if no row matches, or if HandleError swallows an
    ''' error.
    ''' </summary>
    Public Shared Function GetText(ByVal typ As NN_Type, ByVal cod1 As Integer, ByVal cod2 As Integer) As String

        'GetText
        '   This gets a single text item (not a collection)

        'Inputs:
        '   typ : What are we finding numbers for
        '   cod(i) : Links to the records

        'Returns:
        '   String of items, ready to put into a dropdown window.

        Dim Big As Boolean

        Dim SQLStr As String = ""
        Dim txt1 As String = ""
        Dim txt2 As String = ""
        Dim rtnStr As String = ""

        Dim rs As SqlDataReader = Nothing

        Try
            'Initialize

            'Calculations
            Select Case typ
                Case NN_Type.nn_Diagnosis
                    SQLStr = ""
                    If cod1 > 0 Then
                        SQLStr = "Select Diagnosis_Text"
                        SQLStr = SQLStr & " FROM Diagnoses (Nolock) Where Diagnosis_No = " & cod1.ToString
                    End If
                    Big = False
                Case NN_Type.nn_Outcome, NN_Type.nn_Intervention
                    SQLStr = ""
                    If cod1 > 0 Then
                        If typ = NN_Type.nn_Outcome Then
                            SQLStr = "Select Outcome_Text, Long_Descrip"
                            SQLStr = SQLStr & " FROM Outcomes (Nolock) Where Outcome_No = " & cod1.ToString
                        Else
                            SQLStr = "Select Intervention_Text, Long_Descrip"
                            SQLStr = SQLStr & " FROM Interventions (Nolock) Where Intervention_No = " & cod1.ToString
                        End If
                    End If
                    Big = True
                Case NN_Type.nn_Activity
                    SQLStr = ""
                    If cod1 > 0 AndAlso cod2 > 0 Then
                        SQLStr = "Select Activity_Text"
                        SQLStr = SQLStr & " From Activities (Nolock) Where Intervention_No = " & cod1.ToString
                        SQLStr = SQLStr & " AND Activity_No = " & cod2.ToString
                    End If
                    Big = False
                Case NN_Type.nn_Indicator
                    SQLStr = ""
                    If cod1 > 0 AndAlso cod2 > 0 Then
                        SQLStr = "Select Indicator_Text"
                        SQLStr = SQLStr & " From Indicators (Nolock) Where Outcome_No = " & cod1.ToString
                        SQLStr = SQLStr & " AND Indicator_No = " & cod2.ToString
                    End If
                    Big = False
            End Select
            If SQLStr.Length > 0 Then
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                If rs.HasRows AndAlso rs.Read Then
                    txt1 = CatchNullC(rs, 0).Trim
                    If Big Then
                        txt2 = CatchNullC(rs, 1).Trim
                        ' Outcomes and interventions get the long description on a second line,
                        ' but only when it is non-empty.
                        If txt2.Length > 0 Then txt1 = txt1 & CRLF & txt2
                    End If
                    ' Stored text carries the &apos; entity in place of an apostrophe.
                    txt1 = txt1.Replace("&apos;", "'")
                    rtnStr = txt1
                End If
            End If

        Catch ex As Exception
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235108,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:GetText") Then Throw

        Finally
            DB_Access.CloseDataReader(rs)
        End Try

        Return rtnStr

    End Function

    ''' <summary>
    ''' No Use_It filter is applied, so items switched off are still returned. Complaint input
    ''' always gives an empty list.
    ''' </summary>
    Public Shared Function GetText(ByVal typ As NN_Type, ByVal cods As Collection(Of Integer)) As List(Of NNLink)

        'GetText
        '   This gets a list of textual items with their codes, given
        '       onlky the numeric codes.

        'Inputs:
        '   typ : What are we finding numbers for
        '   cods(i) : Contains the condensed list of values
        '       Interventions have the outcome preceding them.
        '           It also must be reduced to just the interventions for all outcomes specified.
        '       Activities have the intervention & activity
        '           Reduce only to the values for those selected interventions
        '       Indicators have the outcome & indicator
        '           Activities must similarly be reduced

        'Returns:
        '   List of NNLink items

        Dim i As Integer
        Dim I2 As Integer
        Dim I3 As Integer
        Dim tmpInt As Integer
        Dim trip As Boolean

        Dim rs As SqlDataReader = Nothing
        Dim SQLStr As String = ""
        Dim txt1 As String = ""
        Dim rtnStr As String = ""
        Dim cod1 As Integer

        Dim rtnItem As NNLink
        Dim done As List(Of Integer)
        Dim rtnList As New List(Of NNLink)

        'Initialization
        Try
            'Calculations
            done = New List(Of Integer)
            Select Case typ
                Case NN_Type.nn_Complaint, NN_Type.nn_Diagnosis
                    SQLStr = ""
                    If cods.Count > 0 Then
                        txt1 = ""
                        For i = 0 To cods.Count - 1
                            ' The first code is always added, because done starts empty. Later
                            ' duplicates are skipped along with their separator.
                            If Not (done.Contains(cods(i))) Then
                                done.Add(cods(i))
                                If i > 0 Then txt1 = txt1 & ", "
                                tmpInt = cods(i)
                                txt1 = txt1 & tmpInt.ToString
                            End If
                        Next i
                        If txt1.Length = 0 Then
                            SQLStr = ""
                        Else
                            Select Case typ
                                Case NN_Type.nn_Complaint
                                    SQLStr = ""
                                Case NN_Type.nn_Diagnosis
                                    SQLStr = "Select Diagnosis_No as Cod, Diagnosis_Text as Txt"
                                    SQLStr = SQLStr & " FROM Diagnoses (Nolock) Where Diagnosis_No IN (" & txt1 & ")"
                                    SQLStr = SQLStr & " Order By Diagnosis_No"
                            End Select
                        End If
                    End If
                    trip = False
                Case NN_Type.nn_Outcome, NN_Type.nn_Intervention
                    SQLStr = ""
                    If cods.Count > 0 Then
                        If typ = NN_Type.nn_Outcome Then
                            ' Outcome entries in cods take three values and intervention entries
                            ' take two. Only the first value of each entry is used.
                            I2 = 3
                        Else
                            I2 = 2
                        End If
                        txt1 = ""
                        For i = 0 To cods.Count - I2 Step I2
                            If Not (done.Contains(cods(i))) Then
                                done.Add(cods(i))
                                If i > 0 Then txt1 = txt1 & ", "
                                tmpInt = cods(i)
                                txt1 = txt1 & tmpInt.ToString
                            End If
                        Next i
                        If txt1.Length = 0 Then
                            SQLStr = ""
                        Else
                            If typ = NN_Type.nn_Outcome Then
                                SQLStr = "Select Outcome_No as Cod, Outcome_Text as Txt "
                                SQLStr = SQLStr & " FROM Outcomes (Nolock) Where Outcome_No IN (" & txt1 & ")"
                                SQLStr = SQLStr & " Order By Outcome_No"
                            Else
                                SQLStr = "Select Intervention_No as Cod, Intervention_Text as Txt "
                                SQLStr = SQLStr & " FROM Interventions (Nolock) Where Intervention_No IN (" & txt1 & ")"
                                SQLStr = SQLStr & " Order By Intervention_No"
                            End If
                        End If
                    End If
                    trip = False
                Case NN_Type.nn_Activity
                    txt1 = ""
                    For i = 0 To cods.Count - 2 Step 2
                        ' Each (intervention, activity) pair becomes its own condition, so only
                        ' those exact activities match.
                        If i > 0 Then txt1 = txt1 & " OR "
                        txt1 = txt1 & "(Intervention_No = "
                        I3 = cods(i)
                        txt1 = txt1 & I3.ToString
                        txt1 = txt1 & " AND Activity_No = "
                        I3 = cods(i + 1)
                        txt1 = txt1 & I3.ToString & ")"
                    Next i
                    If txt1.Length > 0 Then
                        SQLStr = "Select Intervention_No as cod, Activity_No as cod2,"
                        SQLStr = SQLStr & " Activity_Text as Txt From Activities (Nolock) Where " & txt1
                        SQLStr = SQLStr & " Order By Intervention_No, Activity_No"
                    Else
                        SQLStr = ""
                    End If
                    trip = True
                Case NN_Type.nn_Indicator
                    txt1 = ""
                    For i = 0 To cods.Count - 3 Step 3
                        ' i steps by 3, so i > 1 holds exactly when i > 0.
                        If i > 1 Then txt1 = txt1 & " OR "
                        txt1 = txt1 & "(Outcome_No = "
                        I3 = cods(i)
                        txt1 = txt1 & I3.ToString
                        txt1 = txt1 & " AND Indicator_No = "
                        ' Integer division of the second value. For example, 125 gives
                        ' Indicator_No = 12.
                        I3 = cods(i + 1) \ 10
                        txt1 = txt1 & I3.ToString & ")"
                    Next i
                    If txt1.Length > 0 Then
                        SQLStr = "Select Outcome_No as cod, Indicator_No as cod2,"
                        SQLStr = SQLStr & " Indicator_Text as Txt From Indicators (Nolock) Where " & txt1
                        SQLStr = SQLStr & " Order By Outcome_No, Indicator_No"
                    Else
                        SQLStr = ""
                    End If
                    trip = True
            End Select

            'Get the info
            If SQLStr.Length > 0 Then
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                'Read the items into the List
                If rs.HasRows Then
                    While rs.Read
                        rtnItem = New NNLink
                        rtnItem.Type = typ
                        cod1 = CatchNullI(rs, 0)
                        rtnItem.Code1 = cod1
                        ' When trip is set, the rows carry two codes and the text sits in column
                        ' 2. Otherwise the text sits in column 1.
                        If trip Then
                            cod1 = CatchNullI(rs, 1)
                            rtnItem.Code2 = cod1
                            txt1 = CatchNullC(rs, 2).Trim
                        Else
                            txt1 = CatchNullC(rs, 1).Trim
                        End If
                        rtnItem.Text = txt1.Replace("&apos;", "'")
                        rtnList.Add(rtnItem)
                    End While
                End If
            End If

        Catch ex As Exception
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235108,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:GetText") Then Throw

        Finally
            DB_Access.CloseDataReader(rs)
        End Try

        Return rtnList

    End Function

    ''' <summary>
    ''' Diagnoses, outcomes and interventions are found through their parent codes. Activities and
    ''' indicators are found by the first value of each cods entry, limited to Use_It &lt;&gt; 0.
    ''' Complaint input gives an empty list.
    ''' </summary>
    Public Function GetTxtList(ByVal typ As NN_Type, ByVal cods As Collection(Of Integer)) As List(Of NNLink)

        'GetTxtList
        '   This returns a List of strings & numbers.

        'Inputs:
        '   typ : What are we finding numbers for
        '   cods(i) : Contains the codes

        'Returns:
        '   Condensed list of text items, ready to put into a dropdown window.

        Dim i As Integer
        Dim I2 As Integer
        Dim tmpInt As Integer
        Dim trip As Boolean

        Dim rs As SqlDataReader = Nothing
        Dim SQLStr As String = ""
        Dim txt1 As String = ""
        Dim rtnStr As String = ""
        Dim cod1 As Integer

        Dim rtnItem As NNLink
        Dim codes As Collection(Of Integer)
        Dim rtnList As New List(Of NNLink)

        'Initialization
        Try
            Select Case typ
                Case NN_Type.nn_Complaint
                    SQLStr = ""
                    trip = False
                Case NN_Type.nn_Diagnosis, NN_Type.nn_Outcome,
                     NN_Type.nn_Intervention
                    ' Unfiltered by usability. An empty cods returns every code at that level.
                    codes = GetNumList(typ, cods)
                    SafeNativeMethods.Do_Events()

                    SQLStr = ""
                    If codes.Count > 0 Then
                        txt1 = ""
                        For i = 0 To codes.Count - 1
                            If i > 0 Then txt1 = txt1 & ", "
                            tmpInt = codes(i)
                            txt1 = txt1 & tmpInt.ToString
                        Next i

                        If txt1.Length > 0 Then
                            Select Case typ
                                Case NN_Type.nn_Diagnosis
                                    SQLStr = "Select Diagnosis_No as Cod, Diagnosis_Text as Txt"
                                    SQLStr = SQLStr & " FROM Diagnoses (Nolock) Where Diagnosis_No IN (" & txt1 & ")"
                                    SQLStr = SQLStr & " Order By Diagnosis_No"
                                Case NN_Type.nn_Outcome
                                    SQLStr = "Select Outcome_No as Cod, Outcome_Text as Txt"
                                    SQLStr = SQLStr & " FROM Outcomes (Nolock) Where Outcome_No IN (" & txt1 & ")"
                                    SQLStr = SQLStr & " Order By Outcome_No"
                                Case NN_Type.nn_Intervention
                                    SQLStr = "Select Intervention_No as Cod, Intervention_Text as Txt"
                                    SQLStr = SQLStr & " FROM Interventions (Nolock) Where Intervention_No IN (" & txt1 & ")"
                                    SQLStr = SQLStr & " Order By Intervention_No"
                            End Select
                        Else
                            SQLStr = ""
                            'Nothing usable
                        End If
                    End If
                    trip = False
                Case NN_Type.nn_Activity, NN_Type.nn_Indicator
                    'cods has 2-3 literal values
                    If typ = NN_Type.nn_Indicator Then
                        ' Indicator entries take three values and activity entries take two.
                        I2 = 3
                    Else
                        I2 = 2
                    End If
                    txt1 = ""
                    For i = 0 To cods.Count - I2 Step I2
                        If i > 0 Then txt1 = txt1 & ", "
                        tmpInt = cods(i)
                        txt1 = txt1 & tmpInt.ToString
                    Next i

                    If txt1.Length = 0 Then
                        'Cant get info if no interventions chosen
                        SQLStr = ""
                    Else
                        'Get the appropriate sql strings.
                        '   Get the activity records.
                        If typ = NN_Type.nn_Activity Then
                            SQLStr = "Select Intervention_No as cod, Activity_No as cod2,"
                            SQLStr = SQLStr & " Activity_Text as Txt From Activities (Nolock)"
                            SQLStr = SQLStr & " Where Use_It <> 0 AND Intervention_No IN (" & txt1 & ")"
                            SQLStr = SQLStr & " Order By Intervention_No, Activity_No"
                        Else
                            SQLStr = "Select Outcome_No as cod, Indicator_No as cod2,"
                            SQLStr = SQLStr & " Indicator_Text as Txt From Indicators (Nolock)"
                            SQLStr = SQLStr & " Where Use_It <> 0 AND Outcome_No IN (" & txt1 & ")"
                            SQLStr = SQLStr & " Order By Outcome_No, Indicator_No"
                        End If
                    End If
                    trip = True
            End Select

            'Get the info
            If SQLStr.Length > 0 Then
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                'Read the items into the List
                If rs.HasRows Then
                    While rs.Read
                        rtnItem = New NNLink
                        rtnItem.Type = typ
                        cod1 = CatchNullI(rs, 0)
                        rtnItem.Code1 = cod1
                        If trip Then
                            cod1 = CatchNullI(rs, 1)
                            rtnItem.Code2 = cod1
                            txt1 = CatchNullC(rs, 2).Trim
                        Else
                            txt1 = CatchNullC(rs, 1).Trim
                        End If
                        rtnItem.Text = txt1.Replace("&apos;", "'")
                        rtnList.Add(rtnItem)
                    End While
                End If
            End If

        Catch ex As Exception
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235109,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:GetTxtList") Then Throw

        Finally
            DB_Access.CloseDataReader(rs)
        End Try

        Return rtnList

    End Function

    ''' <summary>
    ''' Text is Long_Descrip only. Any type other than outcome or intervention gives an empty list.
    ''' </summary>
    Public Shared Function GetText_Long(ByVal typ As NN_Type,
                                        ByVal cods As Collection(Of Integer)) As List(Of NNLink)

        'GetText_Long
        '   Exclusively for outcomes, interventions
        '   This creates a Condensed list of text items,
        '       given only the text, long descriptions, no codes

        '   Final order of the return objects is straight by value of
        '       the outcome/Intervention.
        '       Caller can shuffle the order as requested.

        'Inputs:
        '   typ :what are we getting info for
        '   cods() : Array containing the codes for lookup
        '       for outcomes, interventions, this should be the actual
        '       Outcome/Intervention/Activity.
        'Returns:
        '   List of items. (See Code and Text updates)

        Dim i As Integer
        Dim I2 As Integer
        Dim I3 As Integer

        Dim rs As SqlDataReader = Nothing
        Dim SQLStr As String
        Dim txtStr As String
        Dim tmpInt As Integer

        Dim rtnItem As NNLink
        Dim rtnList As List(Of NNLink)

        'Initialize
        Try
            rtnList = New List(Of NNLink)

            'Calculations
            Select Case typ
                Case NN_Type.nn_Outcome, NN_Type.nn_Intervention
                    'Initialize variable values. Default Outcnm
                    SQLStr = ""
                    If cods.Count > 0 Then
                        If typ = NN_Type.nn_Outcome Then
                            I2 = 3
                        Else
                            I2 = 2
                        End If
                        txtStr = ""
                        For i = 0 To cods.Count - I2 Step I2
                            If i > 0 Then txtStr = txtStr & ", "
                            I3 = cods(i)
                            txtStr = txtStr & I3.ToString
                        Next i
                        If txtStr.Length = 0 Then
                            SQLStr = ""
                        Else
                            If typ = NN_Type.nn_Outcome Then
                                ' Rows come back ordered by code. Sort can reorder them by text.
                                SQLStr = "Select Outcome_No, Long_Descrip"
                                SQLStr = SQLStr & " FROM Outcomes (Nolock) Where Outcome_No IN (" & txtStr & ")"
                                SQLStr = SQLStr & " Order By Outcome_No"
                            Else
                                SQLStr = "Select Intervention_No, Long_Descrip"
                                SQLStr = SQLStr & " FROM Interventions (Nolock) Where Intervention_No IN (" & txtStr & ")"
                                SQLStr = SQLStr & " Order By Intervention_No"
                            End If
                        End If
                    End If
                Case Else
                    'This should only be called for outcomes, interventions
                    SQLStr = ""
            End Select

            'Get the info
            If SQLStr.Length > 0 Then
                rs = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStr)

                'Read the items into the List
                If rs.HasRows Then
                    While rs.Read
                        rtnItem = New NNLink
                        rtnItem.Type = typ
                        tmpInt = CatchNullI(rs, 0)
                        rtnItem.Code1 = tmpInt
                        txtStr = CatchNullC(rs, 1).Trim
                        rtnItem.Text = txtStr.Replace("&apos;", "'")
                        rtnList.Add(rtnItem)
                    End While
                End If
            End If

        Catch ex As Exception
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235160,
                "Error reading records from database.",
                ex, "No remedy is available.",
                "NNLinks:GetText_Long") Then Throw

        Finally
            DB_Access.CloseDataReader(rs)
        End Try

        Return rtnList

    End Function

    ''' <summary>
    ''' The internal list itself is returned, so any change a caller makes also changes the usable
    ''' filtering in GetNumList.
    ''' </summary>
    Public Function GetUsableDiagnoses() As List(Of Integer)
        Return nn_UsableDiags
    End Function

    Public Function GetUsableOutcomes() As List(Of Integer)
        Return nn_UsableOutcomes
    End Function

    ''' <summary>
    ''' typ plays no part in the ordering.
    ''' </summary>
    Public Shared Function Sort(ByRef lst As List(Of NNLink), ByRef typ As NN_Type) As List(Of NNLink)

        'Sort
        '   Sorts the list of items by their text.

        'Inputs:
        '   lst : List of items, sorted by codes
        '       These are put in the proper order

        'Returns:
        '   List, sorted by text.

        Dim J As Integer
        Dim I2 As Integer
        Dim txts() As String
        Dim locs() As Integer
        Dim txt1 As String
        Dim newList As List(Of NNLink)

        'Calculations
        J = lst.Count - 1
        ' A list with fewer than two items is returned as the same object. Otherwise a new list is
        ' built.
        If J < 1 Then Return lst

        'Initialize
        ReDim txts(J)
        ReDim locs(J)

        'Enter the text values
        For I2 = 0 To J
            txt1 = lst(I2).Text
            txts(I2) = txt1
        Next I2

        'Sort them
        SharedFns.Sort_strs(txts, locs)

        'Rearrange the items
        newList = New List(Of NNLink)
        ' locs must hold, for each sorted position, the original index. For example, texts ["B",
        ' "A", "C"] give locs [1, 0, 2].
        For I2 = 0 To J
            newList.Add(lst(locs(I2)))
        Next I2

        Return newList

    End Function

    ''' <summary>
    ''' Updates the single link or item named by cod1 and cod2.
    ''' </summary>
    Public Shared Function Update_Usage(ByVal typ As NN_Type,
                                        ByVal cod1 As Integer, ByVal cod2 As Integer,
                                        ByVal flg As Boolean) As Integer

        'Update_Usage
        '   Sets the usage-flag for the particular object.
        '   It must be set for all occurences of the object
        '       in diag2outc and in outc2intv.

        'Inputs:
        '   typ : What are we finding numbers for
        '       Only diag/out/int have findele codes
        '   cod1, cod2 : The main codes
        '   flg : Boolean flag

        'Returns:
        '   0, or -1 on error

        Dim SQLStr As String = ""
        Dim ValStr As String = ""

        Dim tmpCnt As Integer = 0

        'Initialize
        Try
            ValStr = Prep_Fld(flg)

            'Create the sql string for the object
            Select Case typ
                ' Nothing is written, and 0 is returned.
                Case NN_Type.nn_Complaint, NN_Type.nn_Diagnosis
                    'Diagnoses have no sub-items
                    Return tmpCnt
                Case NN_Type.nn_Outcome
                    ' Only the row for this one diagnosis-outcome pair changes.
                    SQLStr = "Update Diag2Outc Set Use_It = " & ValStr
                    SQLStr = SQLStr & " Where Diagnosis_No = " & cod1.ToString
                    SQLStr = SQLStr & " AND Outcome_No = " & cod2.ToString
                Case NN_Type.nn_Intervention
                    SQLStr = "Update Outc2Intv Set Use_It = " & ValStr
                    SQLStr = SQLStr & " Where Outcome_No = " & cod1.ToString
                    SQLStr = SQLStr & " AND Intervention_No = " & cod2.ToString
                Case NN_Type.nn_Activity
                    SQLStr = "Update Activities Set Use_It = " & ValStr
                    SQLStr = SQLStr & " Where Intervention_No = " & cod1.ToString
                    SQLStr = SQLStr & " AND Activity_No = " & cod2.ToString
                Case NN_Type.nn_Indicator
                    SQLStr = "Update Indicators Set Use_It = " & ValStr
                    SQLStr = SQLStr & " Where Outcome_No = " & cod1.ToString
                    SQLStr = SQLStr & " AND Indicator_No = " & cod2.ToString
            End Select

            ' Existing NNLinks instances keep their old usable lists until rebuilt.
            DB_Access.Run_SQL_Cmd(NA_Globals.DBType, SQLStr)

        Catch ex As Exception
            ' -1 is returned only when HandleError does not rethrow.
            tmpCnt = -1
            If DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.Error_SysExit, 235110,
                "Error writing NIC/NOC records to database.",
                ex, "No remedy is available.",
                "NNLinks:Update_Usage") Then Throw

        End Try
        Return tmpCnt

    End Function

End Class
