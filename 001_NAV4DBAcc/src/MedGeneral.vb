Option Compare Text
Imports System.Data.SqlClient

''' <summary>
''' Provides access to MedGeneral table
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MedGeneral
    Implements IdbTable

    ''' <summary>
    ''' Keys start at -1, meaning unset. Med_No starts at 1, and IsNew starts True for a record
    ''' built in code.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclMed_Key As Short = -1
    Private lclMed_No As Integer = 1
    Private lclStrength As String = ""
    Private lclPhys_Sig As Boolean = False
    Private lclParent_Sig As Boolean = False
    Private lclStudent_Take_Home As Boolean = False
    Private lclInstructions As String = ""
    Private lclSHARS_Reimb As Boolean = False
    Private lclDoc_Seq_No As Integer = 0
    Private lclIsNew As Boolean = True

    'contains all of the doses 'put in the future'
    Public Doses As New MedDoses

    Public Tracking As New MedTracks

    ' * * * * * * * * * * * * * * * *
    ' other var declaration stuff
    ' * * * * * * * * * * * * * * * *
    Private mod_General As Boolean = False
    Private mod_Dose As Boolean = False
    Private mod_Track As Boolean = False

    Public Property Doc_Seq_No() As Integer
        Get
            Return lclDoc_Seq_No
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclDoc_Seq_No = 0
                Exit Property
            End If
            lclDoc_Seq_No = Value
        End Set
    End Property
    Public Property Instructions() As String
        Get
            Return lclInstructions
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclInstructions = ""
                Exit Property
            End If

            Value = Value.Trim()
            ' Instructions are trimmed and cut at 2047 characters.
            If Value.Length > 2047 Then Value = Value.Substring(0, 2047)
            lclInstructions = Value
        End Set
    End Property
    Public Property IsNew() As Boolean
        Get
            Return lclIsNew
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclIsNew = False
                Exit Property
            End If
            lclIsNew = Value
        End Set
    End Property
    Public Property Med_Key() As Short
        Get
            Return lclMed_Key
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclMed_Key = -1
                Exit Property
            End If
            lclMed_Key = Value
        End Set
    End Property
    Public Property Med_No() As Integer
        Get
            Return lclMed_No
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclMed_No = 1
                Exit Property
            End If
            lclMed_No = Value
        End Set
    End Property
    ''' <summary>
    ''' Names are matched case-insensitively. Reading "ANY" ORs the three flags, and any other
    ''' unknown name reads False. Writing "ALL" sets all three to the value, while "CLEAR" sets
    ''' all three to its inverse, so Modified("CLEAR") = True clears every flag. An unknown name
    ''' on write is ignored.
    ''' </summary>
    Default Public Property Modified(ByVal typ As String) As Boolean
        Get
            Select Case UCase(typ)
                Case "ANY"
                    Return (mod_General OrElse mod_Dose OrElse mod_Track)
                Case "GENERAL"
                    Return mod_General
                Case "DOSE"
                    Return mod_Dose
                Case "TRACK"
                    Return mod_Track
            End Select
            'unknown
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Select Case UCase(typ)
                Case "ALL"
                    mod_General = Value
                    mod_Dose = Value
                    mod_Track = Value
                Case "CLEAR"
                    mod_General = Not Value
                    mod_Dose = Not Value
                    mod_Track = Not Value

                Case "GENERAL"
                    mod_General = Value
                Case "DOSE"
                    mod_Dose = Value
                Case "TRACK"
                    mod_Track = Value
            End Select
        End Set
    End Property
    Public Property Parent_Sig() As Boolean
        Get
            Return lclParent_Sig
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclParent_Sig = False
                Exit Property
            End If
            lclParent_Sig = Value
        End Set
    End Property
    Public Property Phys_Sig() As Boolean
        Get
            Return lclPhys_Sig
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclPhys_Sig = False
                Exit Property
            End If
            lclPhys_Sig = Value
        End Set
    End Property
    Public Property SHARS_Reimb() As Boolean
        Get
            Return lclSHARS_Reimb
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclSHARS_Reimb = False
                Exit Property
            End If
            lclSHARS_Reimb = Value
        End Set
    End Property
    Public Property Strength() As String
        Get
            Return lclStrength
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclStrength = ""
                Exit Property
            End If

            Value = Value.Trim()
            ' Strength is trimmed and cut at 24 characters.
            If Value.Length > 24 Then Value = Value.Substring(0, 24)
            lclStrength = Value
        End Set
    End Property
    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclStudent_Key = -1
                Exit Property
            End If
            lclStudent_Key = Value
        End Set
    End Property
    Public Property Student_Take_Home() As Boolean
        Get
            Return lclStudent_Take_Home
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclStudent_Take_Home = False
                Exit Property
            End If
            lclStudent_Take_Home = Value
        End Set
    End Property

    ''' <summary>
    ''' The field count follows the database version: 8 fields below 44000, 9 from 44000 (adds
    ''' SHARS_Reimb), and 10 from 51200 (adds Doc_Seq_No).
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sb As New Text.StringBuilder
            Dim Spr As String
            If delim = "," Then Spr = delim & " " Else Spr = delim

            sb.Append(GenDB.Prep_Fld(Student_Key))
            sb.Append(Spr & GenDB.Prep_Fld(Med_Key))
            sb.Append(Spr & GenDB.Prep_Fld(Med_No))
            sb.Append(Spr & GenDB.Prep_Fld(Strength))
            sb.Append(Spr & GenDB.Prep_Fld(Phys_Sig))
            sb.Append(Spr & GenDB.Prep_Fld(Parent_Sig))
            sb.Append(Spr & GenDB.Prep_Fld(Student_Take_Home))
            sb.Append(Spr & GenDB.Prep_Fld(Instructions))
            If StartDB._DB_VersionNo >= 44000 Then
                sb.Append(Spr & GenDB.Prep_Fld(SHARS_Reimb))
                If StartDB._DB_VersionNo >= 51200 Then
                    sb.Append(Spr & GenDB.Prep_Fld(Doc_Seq_No))
                End If
            End If

            Return sb.ToString()
        End Get
        Set(ByVal Value As String)
            Dim retStr() As String = Value.Split(Convert.ToChar(delim))
            ' Accepts 8, 9 or 10 fields so that text written under any of those versions can
            ' be read back. Any other count leaves the record unchanged.
            If retStr.GetUpperBound(0) <> 7 AndAlso _
                    retStr.GetUpperBound(0) <> 8 AndAlso _
                    retStr.GetUpperBound(0) <> 9 Then Exit Property

            Student_Key = GenDB.UnPrep_FldI(retStr(0))
            Med_Key = GenDB.UnPrep_FldS(retStr(1))
            Med_No = GenDB.UnPrep_FldI(retStr(2))
            Strength = GenDB.UnPrep_FldC(retStr(3))
            Phys_Sig = GenDB.UnPrep_FldB(retStr(4))
            Parent_Sig = GenDB.UnPrep_FldB(retStr(5))
            Student_Take_Home = GenDB.UnPrep_FldB(retStr(6))
            Instructions = GenDB.UnPrep_FldC(retStr(7))
            ' Fields missing from shorter text are reset to False and 0, so a reused record
            ' does not keep earlier values.
            If retStr.GetUpperBound(0) > 7 Then
                SHARS_Reimb = GenDB.UnPrep_FldB(retStr(8))
                If retStr.GetUpperBound(0) > 8 Then
                    Doc_Seq_No = GenDB.UnPrep_FldI(retStr(9))
                Else
                    Doc_Seq_No = 0
                End If
            Else
                SHARS_Reimb = False
                Doc_Seq_No = 0
            End If
        End Set
    End Property 'set Text

    ''' <summary>
    ''' Only non-key columns are set. The version checks must match those in Text and in the
    ''' table schema, or the statement names a column that does not exist.
    ''' </summary>
    Public Function BuildUpdateStatement() As String _
            Implements IdbTable.BuildUpdateStatement
        Dim sb As New Text.StringBuilder

        sb.Append(" SET Strength = " & GenDB.Prep_Fld(Strength))

        sb.Append(", Phys_Sig = " & GenDB.Prep_Fld(Phys_Sig))
        sb.Append(", Parent_Sig = " & GenDB.Prep_Fld(Parent_Sig))
        sb.Append(", Student_Take_Home = " & GenDB.Prep_Fld(Student_Take_Home))
        sb.Append(", Instructions = " & GenDB.Prep_Fld(Instructions))
        If StartDB._DB_VersionNo >= 44000 Then
            sb.Append(", SHARS_Reimb = " & GenDB.Prep_Fld(SHARS_Reimb))
            If StartDB._DB_VersionNo >= 51200 Then
                sb.Append(", Doc_Seq_No = " & GenDB.Prep_Fld(Doc_Seq_No))
            End If
        End If

        ' Student_Key, Med_Key and Med_No together identify the row and are never changed by
        ' this statement.
        sb.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))
        sb.Append(" AND Med_Key = " & GenDB.Prep_Fld(Med_Key))
        sb.Append(" AND Med_No = " & GenDB.Prep_Fld(Med_No))

        Return sb.ToString()
    End Function

    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = GenDB.CatchNullI(dr, 0)
        Med_Key = GenDB.CatchNullS(dr, 1)
        Med_No = GenDB.CatchNullI(dr, 2)
        Strength = GenDB.CatchNullC(dr, 3)
        Phys_Sig = GenDB.CatchNullB(dr, 4)
        Parent_Sig = GenDB.CatchNullB(dr, 5)
        Student_Take_Home = GenDB.CatchNullB(dr, 6)
        Instructions = GenDB.CatchNullC(dr, 7)
        ' Columns 8 and 9 are read only when the reader returns them. Unlike the Text setter,
        ' this leaves SHARS_Reimb and Doc_Seq_No at their previous values when the columns are
        ' absent.
        If dr.FieldCount > 8 Then
            SHARS_Reimb = GenDB.CatchNullB(dr, 8)
            If dr.FieldCount > 9 Then
                Doc_Seq_No = GenDB.CatchNullI(dr, 9)
            End If
        End If
    End Sub 'FillSQL

    ''' <summary>
    ''' a "sub-Get" routine, which retrieves dependent records all at
    ''' once and then divvies them out to the proper child classes.
    ''' </summary>
    ''' <param name="dbTyp"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''  98/08/17    Added this.
    ''' </history>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        ' Both loads use the three key fields, so this must run after they are filled, for
        ' example after FillSQL.
        Doses.Get_Doses(Student_Key, Med_Key, Med_No, dbTyp)
        Tracking.Get_Tracks(Student_Key, Med_Key, Med_No, dbTyp)
    End Sub 'GetSubData

    ''' <summary>
    ''' Determines if this med has (really) expired
    ''' </summary>
    ''' <returns>Integer value representing three possibilities:
    ''' <list type="bullet">
    ''' <item>0 - has not expired</item>
    ''' <item>1 - has expired within the specified timeframe - 
    '''   Currently defined as a month.</item>
    ''' <item>2 - Has expired at some other time</item>
    ''' </list></returns>
    ''' <remarks></remarks>
    Public Function hasExpired() As Integer
        Return hasExpired(Date.Today)
    End Function
    ''' <summary>
    ''' Determines if this med has (really) expired, as of the specified date.
    ''' </summary>
    ''' <param name="byDate">Date to check for.</param>
    ''' <returns>Integer value representing three possibilities:
    ''' <list type="bullet">
    ''' <item>0 - has not expired</item>
    ''' <item>1 - has expired within the specified timeframe - 
    '''   Currently defined as a month.</item>
    ''' <item>2 - Has expired at some other time</item>
    ''' </list></returns>
    ''' <remarks></remarks>
    Public Function hasExpired(ByVal byDate As Date) As Integer
        'determine the "edge" of "recently needs",  which is expressed
        '  as 1 month from the current date, by default.
        Dim sts As Integer = 0
        Dim RecentDate As Date = SharedFns.Get_RecentStartDate(byDate)

        'look to see if there is any active tracking.
        For Each trk As MedTrack In Tracking
            ' An empty date is stored and read back as 1/1/1900; anything before 1/3/1900 is
            ' treated as unset throughout this class and counts as a date that has not passed.
            If trk.Expiration_Date >= byDate OrElse _
                    trk.Expiration_Date < #1/3/1900# Then
                sts = 2
                Exit For
            End If

            If trk.Expiration_Date >= RecentDate AndAlso _
                    trk.Expiration_Date < byDate Then sts = 1
        Next

        'whether or not this item is flagged for tracking, if it
        '  is still being administered, then it hasn't expired.
        If sts <> 1 Then
            For Each dos As MedDose In Doses
                If dos.EndDate >= byDate OrElse _
                        dos.EndDate < #1/3/1900# Then
                    sts = 2
                    Exit For
                End If

                If dos.EndDate >= RecentDate AndAlso _
                        dos.EndDate < byDate Then sts = 1
            Next
        End If

        Return sts
    End Function 'hasExpired

    ''' <summary>
    ''' Determines if the med can normally be dispensed at this time.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function hasStarted() As Boolean
        Return hasStarted(Date.Today)
    End Function

    Public Function hasStarted(ByVal byDate As Date) As Boolean
        Dim sts As Boolean = False
        ' Returns True only when some track was brought on or before byDate and some dose
        ' starts on or before byDate, undated ones counting in both cases. With no tracking
        ' records the result is False, whatever the doses say.
        For Each trk As MedTrack In Tracking
            If trk.Brought_Date <= byDate OrElse _
                    trk.Brought_Date < #1/1/1900# Then

                sts = True
                Exit For
            End If
        Next

        'whether or not this item is flagged for tracking, if it
        '  is still being administered, then it has started.
        If sts Then
            sts = False
            For Each dos As MedDose In Doses
                If dos.StartDate <= byDate OrElse _
                        dos.StartDate < #1/1/1900# Then

                    sts = True
                    Exit For
                End If
            Next
        End If

        Return sts
    End Function

    Public Function InitializeAndAdd_Dose() As MedDose
        Dim rec As New MedDose

        'add, fill, and return the newly added classes.
        With rec
            .Student_Key = Student_Key
            .Med_Key = Med_Key
            .Med_No = Med_No
            ' Numbers are taken from Doses before the new record is added, so it never counts
            ' itself. For example, with dose times 1 and 2 already present, the new dose gets
            ' DoseTime_No 3.
            .DoseTime_No = Doses.GetHighestDT_No(.Med_No) + 1
            .Seq_No = Doses.GetHighestSeq_No(.Med_No, .DoseTime_No) + 1
            .Dose_No = .Calc_Dose_No()
            .StartDate = Date.Today
            .IsNew = True
        End With

        Doses.Add(rec)
        Return rec
    End Function

    Public Function InitializeAndAdd_Track() As MedTrack
        Dim rec As New MedTrack

        'add, fill, and return the newly added classes.
        With rec
            .Student_Key = Student_Key
            .Med_Key = Med_Key
            .Med_No = Med_No
            .Brought_Date = Date.Today
            ' For example, with tracks 1 to 3 already under this Med_No, the new track gets
            ' Seq_No 4.
            .Seq_No = Tracking.GetHighestSeq_No(.Med_No) + 1
            .IsNew = True
        End With

        Tracking.Add(rec)
        Return rec
    End Function

    Public Function isAvailable() As Boolean
        Return isAvailable(Date.Today)
    End Function

    Public Function isAvailable(ByVal byDate As Date) As Boolean
        'determines if this patient has current supplies on-hand
        Dim sts As Boolean = _
                False

        'first, assure that it is not expired.
        For Each trk As MedTrack In Tracking
            If trk.Brought_Date <= byDate Then
                If trk.Expiration_Date >= byDate OrElse _
                        trk.Expiration_Date < #1/3/1900# Then
                    sts = True
                    Exit For
                End If
            End If
        Next
        'If not expired, make sure that it has started and not ended.
        If sts Then
            sts = False
            For Each dos As MedDose In Doses
                If dos.StartDate <= byDate Then
                    If dos.EndDate >= byDate OrElse _
                            dos.EndDate < #1/3/1900# Then
                        sts = True
                        Exit For
                    End If
                End If
            Next
        End If

        Return sts
    End Function 'isAvailable

    Public Function MedCount() As Decimal
        'Method #1 - Inverse.
        'Calculate the difference between the starting point, and
        '  what was given:
        '    - 100 tylenol distributed
        '    - (-10 tablets) used
        '    - (-10 tablets) unusable
        '      - 60 tylenol remaining.
        'Method #2 - Linear
        '  simply retrieve the current number of pills, based on
        '  actual counts of meds taken.
        '    - 20 tylenol taken
        '    - (-10 tablets) current medication.
        '      - 60 tylenol remaining.
        'Note: this method uses the linear approach.
        '
        'Special Notes
        '1.  -1 indicates a non-tracking med.
        '2.  this is based on Current_Level of a med.  Therefore,
        '    if this is newly brought in, it won't show it - this
        '    "missing" meds should be handled elsewhere.
        Dim sts As Decimal = 0
        Dim tmp As Decimal = 0
        Dim TodayDate As Date = Date.Today

        ' Only tracks brought by today and not yet expired count. Their positive Current_Level
        ' values are summed; for example, 30 and 12 give 42. If any such track has Start_Level
        ' of 0 or less, the result is -1 regardless of the others. With no current track the
        ' result is 0.
        For Each trk As MedTrack In Tracking
            If trk.Brought_Date <= TodayDate Then
                If trk.Expiration_Date >= TodayDate OrElse _
                        trk.Expiration_Date < #1/3/1900# Then
                    'ok, this is the good one.  make sure that
                    '  the med is actually used/counted.
                    If trk.Start_Level <= 0 Then
                        'the med is not tracked - move on, 'cuz we're done.
                        sts = -1
                        Exit For
                    End If

                    'the number of remaining meds is stored
                    '  in the 'CURRENT_LEVEL' field
                    If trk.Current_Level > 0 Then tmp = tmp + _
                                                 trk.Current_Level
                End If
            End If
        Next

        'if the status hasn't yet been set, then go ahead and
        '  assign the status level.  (If the status was
        '  set in the loop above, then it is set to a -1,
        '  and thus the tmp variable would be disguarded,
        '  even though the value would NOT have been plugged
        '  in.)
        If sts <> -1 Then sts = tmp

        Return sts
    End Function 'MedCount

    ''' <summary>
    ''' Doses are consulted only when the tracking status is above 0, and the lower of the two
    ''' is kept. For example, tracking 3 with doses 1 gives 1, and tracking 0 gives 0 without
    ''' reading doses.
    ''' </summary>
    Public Function Status() As Integer
        'The corresponding dose can NOT be counted if the corresponding
        '  Tracking status is NOT equal
        Dim sts As Integer = Tracking.Status
        If sts > 0 Then
            Dim tempSts As Integer = Doses.Status
            If sts > tempSts Then sts = tempSts
        End If
        Return sts
    End Function 'Status

    Public Function Status(ByVal asOfDate As Date) As Integer
        'The corresponding dose can NOT be counted if the corresponding
        '  Tracking status is NOT equal
        Dim sts As Integer = Tracking.Status(asOfDate)
        If sts > 0 Then
            Dim tempSts As Integer = Doses.Status(asOfDate)
            If sts > tempSts Then sts = tempSts
        End If
        Return sts
    End Function 'Status

End Class 'MedGeneral
