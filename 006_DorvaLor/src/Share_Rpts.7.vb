' Shared helpers for report screens: the ResolveControlIndex overloads turn an event sender into a
' typed control and read a numeric index from the digits that end its name. The other functions
' normalize values for reports: Set_Imm_Result reduces a free-text reading to "+", "-" or "",
' StrDeb squeezes repeated spaces, and Table_Abbr translates between table names and their short
' aliases in both directions. Every error path reports through errhdlr.HandleError and then checks
' the shared rethrow flag. Option Compare Text makes the = and Select Case string tests in this
' module case-insensitive, so the result matching accepts "NEG" or "Pos" as written.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Forms
Imports NAV4_DBAcc

Partial Public Module Share_Rpts

#Region "Event Functions"
    ''' <summary>
    ''' Casts sender to a ListBox, hands it back through cntrl, and returns the number formed by the
    ''' digits at the end of its name. For example, "lstGrade12" collects "12" and returns 12, while
    ''' "lstGrade" returns -1.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.ListBox) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ' -1 is the result whenever no index can be read: no trailing digits, too many digits, or
        ' a handled error.
        ResolveControlIndex = -1
        Try
            ' A sender of another type throws here and goes to the outer handler. A Nothing sender
            ' casts without error and fails on .Name in the inner handler instead.
            cntrl = CType(sender, Controls.ListBox)

            Try
                sNam = cntrl.Name
                sNdx = ""
                ' Walks backwards from the last character and stops at the first non-digit, so
                ' only the final run of digits counts. "a1b22" yields "22". String.Contains is an
                ' ordinal method, so Option Compare Text does not affect this test.
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                ' Only runs of one to six digits are parsed; seven or more digits leave the result
                ' at -1. ParseInt's -1 default covers any text that will not parse.
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                ' A failure after a good cast is logged and shown to the user. Unless HandleError
                ' asks for a rethrow, the function returns -1.
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235435, "Error resolving a control index (ListBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(ListBox)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            ' A failed cast leaves cntrl holding whatever the caller passed in. It is replaced
            ' with a new, empty ListBox so the caller gets a usable object. This case is only
            ' logged, not shown.
            cntrl = New Controls.ListBox
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235436, "Error resolving a control index (ListBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(ListBox)")
            If rethrow Then Throw
        End Try
    End Function

    ''' <summary>
    ''' Same digit-suffix logic for ListView senders. It reports under its own error codes 235437
    ''' and 235438, so the log shows which overload failed.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.ListView) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ResolveControlIndex = -1
        Try
            cntrl = CType(sender, Controls.ListView)

            Try
                sNam = cntrl.Name
                sNdx = ""
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235437, "Error resolving a control index (ListView).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(ListView)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New Controls.ListView
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235438, "Error resolving a control index (ListView).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(ListView)")
            If rethrow Then Throw
        End Try
    End Function

    ''' <summary>
    ''' TextBox version of the same lookup, error codes 235439 and 235440.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.TextBox) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ResolveControlIndex = -1
        Try
            cntrl = CType(sender, Controls.TextBox)

            Try
                sNam = cntrl.Name
                sNdx = ""
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235439, "Error resolving a control index (TextBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(TextBox)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New Controls.TextBox
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235440, "Error resolving a control index (TextBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(TextBox)")
            If rethrow Then Throw
        End Try
    End Function

    ''' <summary>
    ''' Button version, error codes 235441 and 235442.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.Button) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ResolveControlIndex = -1
        Try
            cntrl = CType(sender, Controls.Button)

            Try
                sNam = cntrl.Name
                sNdx = ""
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235441, "Error resolving a control index (Button).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(Button)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New Controls.Button
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235442, "Error resolving a control index (Button).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(Button)")
            If rethrow Then Throw
        End Try
    End Function

    ''' <summary>
    ''' CheckBox version, error codes 235443 and 235444.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.CheckBox) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ResolveControlIndex = -1
        Try
            cntrl = CType(sender, Controls.CheckBox)

            Try
                sNam = cntrl.Name
                sNdx = ""
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235443, "Error resolving a control index (CheckBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(CheckBox)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New Controls.CheckBox
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235444, "Error resolving a control index (CheckBox).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(CheckBox)")
            If rethrow Then Throw
        End Try
    End Function

    ''' <summary>
    ''' RadioButton version, error codes 235445 and 235446.
    ''' </summary>
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Controls.RadioButton) As Integer
        Const dgtsCS As String = "0123456789"
        Dim sNam As String, sNdx As String

        ResolveControlIndex = -1
        Try
            cntrl = CType(sender, Controls.RadioButton)

            Try
                sNam = cntrl.Name
                sNdx = ""
                For i As Integer = sNam.Length - 1 To 0 Step -1
                    If dgtsCS.Contains(sNam.Substring(i, 1)) = False Then Exit For
                    sNdx = sNam.Substring(i, 1) & sNdx
                Next i
                If sNdx.Length > 0 AndAlso sNdx.Length < 7 Then ResolveControlIndex = SharedFns.ParseInt(sNdx, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235445, "Error resolving a control index (RadioButton).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(RadioButton)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New Controls.RadioButton
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Just_Log_It, 235446, "Error resolving a control index (RadioButton).", ex, "No remedy is available.", "Share_Rpts:ResolveControlIndex(RadioButton)")
            If rethrow Then Throw
        End Try
    End Function

#End Region
#Region "Get Values Functions"
    ''' <summary>
    ''' Uses notTB = True, so blank input stays blank instead of becoming "-".
    ''' </summary>
    Public Function Set_Imm_Result(ByVal rslt As String) As String
        Return Set_Imm_Result(rslt, True)
    End Function

    ''' <summary>
    ''' Maps a reading to "+" or "-". Fixed words ("neg", "pos", "-", "+", "0 mm") are matched
    ''' first. Anything else is compared by its leading number against a threshold from settings: at
    ''' or above the threshold gives "+", below it gives "-".
    ''' </summary>
    Public Function Set_Imm_Result(ByVal rslt As String, ByVal notTB As Boolean) As String
        ' Static, so the setting is read on the first call only. After that the value is at least
        ' 1 and never reloaded, so a changed setting takes effect only when the process restarts.
        Static neg_lim As Integer = -1
        Dim stng As String

        If neg_lim < 0 Then
            stng = DB_Access.Get_from_Lists(GetINISource("Global:TB_Positive"), "Global", "TB_Positive", "10").Trim
            If stng.Length = 0 Then stng = "10"
            If IsNumeric(stng) Then
                ' Only the value modulo 100 is kept. For example, "150" gives 50, and "100" gives
                ' 0, which the next check raises to 1. Text that is not numeric falls back to 10.
                neg_lim = CInt(Val(stng) Mod 100)
            Else
                neg_lim = 10
            End If
            ' Keeps the threshold at least 1, so a reading of 0 can never count as "+".
            If neg_lim < 1 Then neg_lim = 1
        End If

        rslt = rslt.Trim
        ' With notTB False, empty input does not stop here; it falls to the next test and returns
        ' "-".
        If notTB AndAlso rslt.Length = 0 Then
            Return ""
        ElseIf rslt = "" OrElse rslt = "-" OrElse rslt = "neg" OrElse rslt = "0 mm" Then
            Return "-"
        ElseIf rslt = "+" OrElse rslt = "pos" Then
            Return "+"
        Else
            ' Input with no leading number, such as "unread", leaves stng empty and gives "-". A
            ' number that ParseInt cannot read becomes -1, which is always below the threshold, so
            ' it also gives "-".
            stng = GetLeadingNos(rslt, False)
            ' With the default threshold of 10, leading digits "12" give 12 >= 10, so "+". Leading
            ' digits "8" give "-".
            If stng.Length > 0 AndAlso neg_lim <= ParseInt(stng, -1) Then Return "+" Else Return "-"
        End If
    End Function

    ''' <summary>
    ''' Builds a new collection on every call, so a caller can add or remove items without affecting
    ''' other callers.
    ''' </summary>
    Public Function Spinal_Observation_List() As Collection(Of String)
        Return New Collection(Of String) From _
               {"Shoulder elevated", "Shoulder blade prominent", "Arm-body space increased", "Hip elevated", _
                "Ribs elevated", "Lumbar area elevated", "Spine curved", "Upper back rounded", "Lower back arched"}
    End Function

    ''' <summary>
    ''' Trims the input and collapses each run of spaces inside it to a single space.
    ''' </summary>
    Public Function StrDeb(ByVal Sinp As String) As String
        StrDeb = Sinp.Trim()
        Dim j As Integer

        If StrDeb.Length = 0 Then StrDeb = ""
        j = StrDeb.IndexOf("  ")
        Do While j > -1
            ' Keeps the first j+1 characters, which include the first space of the pair, then
            ' appends the rest with its leading whitespace removed. For example, "a   b" finds j =
            ' 1 and gives "a " & "b" = "a b". TrimStart also removes tabs or line breaks that
            ' follow the space.
            StrDeb = SharedFns.MaxLength(StrDeb, j + 1) & StrDeb.Substring(j + 1).TrimStart
            ' The search restarts at j, so later runs further along the string are also collapsed.
            j = StrDeb.IndexOf("  ", j)
        Loop

    End Function

    ''' <summary>
    ''' Uses use_view = False, so "Immunizations" maps to "Imm".
    ''' </summary>
    Public Function Table_Abbr(ByVal tbl_abbr As String) As String
        Return Table_Abbr(tbl_abbr, False)
    End Function

    ''' <summary>
    ''' Translates in both directions. Input of three characters or fewer is treated as an alias and
    ''' returns the full table name; longer input is treated as a name and returns its alias.
    ''' Unknown input returns "".
    ''' </summary>
    Public Function Table_Abbr(ByVal tbl_abbr As String, ByVal use_view As Boolean) As String
        tbl_abbr = tbl_abbr.Trim.ToUpper()
        ' Input is upper-cased and stripped of dots before matching, so "v.l." becomes "VL" and
        ' maps to "Visit_Log".
        tbl_abbr = tbl_abbr.Replace(".", "")

        ' Every alias has at most three characters and every full name has at least four, so the
        ' length alone picks the direction. "IHPs" has four characters and takes the name branch.
        If tbl_abbr.Length < 4 Then
            Select Case tbl_abbr
                Case "STD" : Table_Abbr = "Students"
                Case "VL" : Table_Abbr = "Visit_Log"
                Case "TCH" : Table_Abbr = "Teachers"
                Case "HDV" : Table_Abbr = "Highest_Daily_Visit"
                Case "IWN" : Table_Abbr = "ImmunzWithNames"
                Case "IMN" : Table_Abbr = "ImmunNotice"
                Case "SWT" : Table_Abbr = "StudentsWithTeachers"
                Case "VWN" : Table_Abbr = "VisitsWithNames"
                   ' Misc. Tables:
                Case "VHR" : Table_Abbr = "vwHighest_Revno"
                Case "VID" : Table_Abbr = "vwImmunz_Doses"
                Case "ALG" : Table_Abbr = "AlertGeneral"
                Case "ALN" : Table_Abbr = "AlertNotes"
                Case "ALR" : Table_Abbr = "Allergies"
                Case "ALT" : Table_Abbr = "Alerts"
                Case "II" : Table_Abbr = "InjuryIllness"
                Case "CKY" : Table_Abbr = "Contact_Keys"
                Case "IMM" : Table_Abbr = "Immunizations"
                Case "MG" : Table_Abbr = "MedGeneral"
                Case "MGD" : Table_Abbr = "MedDoses"
                Case "MGT" : Table_Abbr = "MedTrack"
                Case "MLS" : Table_Abbr = "MedsList"
                Case "MCD" : Table_Abbr = "Med_Codes"
                Case "PRC" : Table_Abbr = "Procedures"
                Case "IHP" : Table_Abbr = "IHPs"
                Case "SCR" : Table_Abbr = "Screenings"
                Case "STI" : Table_Abbr = "State_Immunizations"
                Case "VMD" : Table_Abbr = "Visit_Meds"
                Case "VPR" : Table_Abbr = "Visit_Procs"
                Case "VNN" : Table_Abbr = "Visit_NicNoc"
                Case "VRV" : Table_Abbr = "Visit_Review"
                Case "VSP" : Table_Abbr = "Visit_Special"
                Case "VIA" : Table_Abbr = "Visit_ImpAssess"
                Case "LST" : Table_Abbr = "Lists"
                Case "SCL" : Table_Abbr = "Schools"
                Case "CON" : Table_Abbr = "Contacts"
                Case "EXD" : Table_Abbr = "ExtDocuments"
                Case Else : Return ""
            End Select
        Else
            Select Case tbl_abbr
                Case "STUDENTS" : Table_Abbr = "Std"
                Case "VISIT_LOG" : Table_Abbr = "VL"
                Case "TEACHERS" : Table_Abbr = "Tch"
                Case "HIGHEST_DAILY_VISIT" : Table_Abbr = "HDV"
                Case "IMMUNZWITHNAMES" : Table_Abbr = "IWN"
                Case "IMMUNNOTICE" : Table_Abbr = "IMN"
                Case "STUDENTSWITHTEACHERS" : Table_Abbr = "SWT"
                Case "VISITSWITHNAMES" : Table_Abbr = "VWN"
                ' Misc. Tables:
                Case "VWHIGHEST_REVNO" : Table_Abbr = "vHR"
                Case "VWIMMUNZ_DOSES" : Table_Abbr = "vID"
                Case "ALERTGENERAL" : Table_Abbr = "AlG"
                Case "ALERTNOTES" : Table_Abbr = "AlN"
                Case "ALERTS" : Table_Abbr = "Alt"
                Case "ALLERGIES" : Table_Abbr = "Alr"
                Case "INJURYILLNESS" : Table_Abbr = "II"
                Case "CONTACT_KEYS" : Table_Abbr = "CKy"
                ' use_view only affects this one case. Its "IWN" result maps back to
                ' "ImmunzWithNames", not "Immunizations", so this pair does not round-trip.
                Case "IMMUNIZATIONS"
                    If use_view Then
                        Table_Abbr = "IWN"
                    Else
                        Table_Abbr = "Imm"
                    End If
                Case "MEDSLIST" : Table_Abbr = "MLs"
                Case "MED_CODES" : Table_Abbr = "MCD"
                Case "MEDGENERAL" : Table_Abbr = "MG"
                Case "MEDDOSES" : Table_Abbr = "MGD"
                Case "MEDTRACK" : Table_Abbr = "MGT"
                Case "PROCEDURES" : Table_Abbr = "Prc"
                Case "IHPS" : Table_Abbr = "Ihp"
                Case "SCREENINGS" : Table_Abbr = "Scr"
                Case "STATE_IMMUNIZATIONS" : Table_Abbr = "StI"
                Case "VISIT_MEDS" : Table_Abbr = "VMd"
                Case "VISIT_PROCS" : Table_Abbr = "VPr"
                Case "VISIT_NICNOC" : Table_Abbr = "VNN"
                Case "VISIT_REVIEW" : Table_Abbr = "VRv"
                Case "VISIT_SPECIAL" : Table_Abbr = "VSp"
                Case "VISIT_IMPASSESS" : Table_Abbr = "VIA"
                Case "LISTS" : Table_Abbr = "LST"
                Case "SCHOOLS" : Table_Abbr = "Scl"
                Case "CONTACTS" : Table_Abbr = "Con"
                Case "EXTDOCUMENTS" : Table_Abbr = "ExD"
                ' Names not in the list return "" rather than raising an error, so callers must
                ' check for an empty result.
                Case Else : Return ""
            End Select
        End If
    End Function

#End Region

    ''' <summary>
    ''' Forwards to the four-argument overload, passing -1 as a Short for the extra argument.
    ''' </summary>
    Public Sub Update_RevTbl(ByVal std_key As Integer, ByVal revTyp As Integer, ByRef rpt As GenericReport)
        Update_RevTbl(std_key, revTyp, -1S, rpt)
    End Sub

End Module
