' Holds access levels from 0 to 2 for each page, page group, the whole application and each
' report. The keys are strings such as "tSI_Visits", "tApp" or "rStd_" plus a report name. The
' AccessLevel getter turns the list into one text line of group tokens, with one digit per page,
' followed by the names of allowed reports. The setter clears the list and rebuilds it from such a
' line, asking Open_IRpts for the report names. SetAccess keeps the hierarchy: a page can't go
' above its group, a group can't go above tApp or rRpt, and lowering a group lowers its members.
' The digit positions in the getter and setter must stay in step.
Option Compare Text
Option Explicit On
Option Infer On
Option Strict On

Imports NAV4_DBAcc
Imports DorvaLor

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsPgmAccs
    Inherits List(Of clsPgmAcc)

    Public Sub New()

#Region " ***************** WARNING *********************"
        ' * 1. Pages MUST be added in Page Hierarchy order!!
        ' * 2. If adding a new page, the pages before it MUST
        ' * be appropriately updated.
#End Region

        ' Every page starts at level 0. tApp and the r keys are not added here, so GetAccess
        ' returns 0 for them until the AccessLevel setter fills the list.
        Dim Pg As clsPgmAcc
        Pg = New clsPgmAcc("tCV")
        Add(Pg)
        Pg = New clsPgmAcc("tCV_DaysMeds")
        Add(Pg)
        Pg = New clsPgmAcc("tCV_Today")
        Add(Pg)
        Pg = New clsPgmAcc("tCV_LookUp")
        Add(Pg)
        Pg = New clsPgmAcc("tCV_Record")
        Add(Pg)
        Pg = New clsPgmAcc("tSI")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_General")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Contacts")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Visits")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Medications")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Alerts")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Documents")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Immunizations")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Screenings")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Procedures")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_IHPs")
        Add(Pg)
        Pg = New clsPgmAcc("tSI_Comments")
        Add(Pg)
        Pg = New clsPgmAcc("tADM")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_School")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Staff")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Preferences")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_System")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Immunizations")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Lists")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Reports")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Selections")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_GroupChanges")
        Add(Pg)
        Pg = New clsPgmAcc("tADM_Colors")
        Add(Pg)
        Pg = New clsPgmAcc("tPDA")
        Add(Pg)
    End Sub

    Public Property AccessLevel() As String
        Get
            ' Builds "App_d CV_ddddd SI_dddddddddddd ADM_ddddddddddd PDA_d", one digit per key, in
            ' the positions the setter reads. A key missing from the list writes 0 because
            ' GetAccess defaults to 0.
            Dim lineStr As String
            Dim idx, pos, pagePartLen As Integer
            Dim all1 As Boolean = True
            lineStr = "App_"
            lineStr += GetAccess("tApp").ToString
            lineStr += " CV_"
            lineStr += GetAccess("tCV").ToString _
                            & GetAccess("tCV_DaysMeds").ToString _
                            & GetAccess("tCV_Today").ToString _
                            & GetAccess("tCV_LookUp").ToString _
                            & GetAccess("tCV_Record").ToString
            lineStr += " SI_"
            lineStr += GetAccess("tSI").ToString _
                            & GetAccess("tSI_General").ToString _
                            & GetAccess("tSI_Contacts").ToString _
                            & GetAccess("tSI_Visits").ToString _
                            & GetAccess("tSI_Medications").ToString _
                            & GetAccess("tSI_Alerts").ToString _
                            & GetAccess("tSI_Documents").ToString _
                            & GetAccess("tSI_Immunizations").ToString _
                            & GetAccess("tSI_Screenings").ToString _
                            & GetAccess("tSI_Procedures").ToString _
                            & GetAccess("tSI_IHPs").ToString _
                            & GetAccess("tSI_Comments").ToString
            lineStr += " ADM_"
            lineStr += GetAccess("tADM").ToString _
                            & GetAccess("tADM_School").ToString _
                            & GetAccess("tADM_Staff").ToString _
                            & GetAccess("tADM_Preferences").ToString _
                            & GetAccess("tADM_System").ToString _
                            & GetAccess("tADM_Immunizations").ToString _
                            & GetAccess("tADM_Lists").ToString _
                            & GetAccess("tADM_Reports").ToString _
                            & GetAccess("tADM_Selections").ToString _
                            & GetAccess("tADM_GroupChanges").ToString _
                            & GetAccess("tADM_Colors").ToString
            lineStr += " PDA_"
            lineStr += GetAccess("tPDA").ToString

            ' Everything after pagePartLen is the report part. Any non-"t" entry (an r key) at
            ' level 0 marks that not all reports are allowed. Each one above 0 that has a "_" adds
            ' the text after it, so "rStd_X" adds " X".
            pagePartLen = lineStr.Length
            For idx = 0 To Count() - 1
                With Me(idx)
                    If Not .PgmKey.StartsWith("t") Then
                        If .AccLevel = 0 Then
                            all1 = False
                        Else
                            Dim short1 As String = .PgmKey.Trim()
                            pos = short1.IndexOf("_")
                            If pos > -1 Then
                                short1 = short1.Substring(pos + 1)
                                lineStr += " " & short1
                            End If
                        End If
                    End If
                End With
            Next
            ' When no r entry is at 0, the report part is dropped, and the setter reads that as
            ' all reports allowed. When some are at 0 but none is named, " [none]" is added, which
            ' makes the setter build every report at 0.
            If all1 Then
                lineStr = lineStr.Substring(0, pagePartLen)
            Else
                If pagePartLen = lineStr.Length Then lineStr += " [none]"
            End If
            Return lineStr
        End Get
        Set(ByVal newVal As String)
            Dim idx, shrtKeyNdx, bgn, reportLvl, groupLvl, UB As Integer
            Dim chrStr As String
            Dim shrtKey As String
            Dim allAccs As Boolean = True

            Try
                ' The sentinel token lets Case Else run once more at the end even when the line
                ' names no reports. Clear() means that keys missing from the line read back as 0.
                Dim sections() As String = (newVal & " EndOfString").Split(" "c)
                Clear()

                UB = sections.GetUpperBound(0)
                For idx = sections.GetLowerBound(0) To UB
                    chrStr = sections(idx)

                    ' Splits each token at its first "_": the prefix picks the group and the rest
                    ' is the digit string, so "CV_21100" gives shrtKey "CV" and "21100". A token
                    ' without "_" has an empty prefix and goes to Case Else.
                    shrtKeyNdx = chrStr.IndexOf("_"c)
                    If shrtKeyNdx = -1 Then ' Ignore if no start of Page
                        shrtKey = ""
                    Else
                        shrtKey = chrStr.Substring(0, shrtKeyNdx)
                        If chrStr.Length > shrtKeyNdx + 1 Then
                            chrStr = chrStr.Substring(shrtKeyNdx + 1)   ' Real start of Text
                        Else
                            chrStr = ""                                 ' In case of zero entries
                        End If
                    End If

                    Select Case shrtKey ' Ignore if Group / Page is not recognized
                        Case "App"
                            ' Each digit goes through SharedFns.ParseInt and then clsPgmAcc, which
                            ' stores anything outside 0 to 2 as 0. A digit string shorter than the
                            ' positions read makes Substring throw; the Catch logs it, and the
                            ' entries added so far stay.
                            Add(New clsPgmAcc("tApp", SharedFns.ParseInt(chrStr.Substring(0, 1))))
                        Case "CV"
                            Add(New clsPgmAcc("tCV", SharedFns.ParseInt(chrStr.Substring(0, 1)))) ' CV Group
                            Add(New clsPgmAcc("tCV_DaysMeds", SharedFns.ParseInt(chrStr.Substring(1, 1))))
                            Add(New clsPgmAcc("tCV_Today", SharedFns.ParseInt(chrStr.Substring(2, 1))))
                            Add(New clsPgmAcc("tCV_LookUp", SharedFns.ParseInt(chrStr.Substring(3, 1))))
                            Add(New clsPgmAcc("tCV_Record", SharedFns.ParseInt(chrStr.Substring(4, 1))))
                        Case "SI"
                            Add(New clsPgmAcc("tSI", SharedFns.ParseInt(chrStr.Substring(0, 1)))) ' SI Group
                            Add(New clsPgmAcc("tSI_General", SharedFns.ParseInt(chrStr.Substring(1, 1))))
                            Add(New clsPgmAcc("tSI_Contacts", SharedFns.ParseInt(chrStr.Substring(2, 1))))
                            Add(New clsPgmAcc("tSI_Visits", SharedFns.ParseInt(chrStr.Substring(3, 1))))
                            ' bgn holds the Medications level and reportLvl the Alerts level, for
                            ' use by shorter SI strings below.
                            bgn = SharedFns.ParseInt(chrStr.Substring(4, 1))
                            Add(New clsPgmAcc("tSI_Medications", bgn))
                            reportLvl = SharedFns.ParseInt(chrStr.Substring(5, 1))
                            Add(New clsPgmAcc("tSI_Alerts", reportLvl))
                            Add(New clsPgmAcc("tSI_Documents", SharedFns.ParseInt(chrStr.Substring(6, 1))))
                            Add(New clsPgmAcc("tSI_Immunizations", SharedFns.ParseInt(chrStr.Substring(7, 1))))
                            Add(New clsPgmAcc("tSI_Screenings", SharedFns.ParseInt(chrStr.Substring(8, 1))))
                            ' For SI strings of 9, 10 and 11 digits: with 9, Procedures and IHPs
                            ' take the Medications level and Comments takes the Alerts level. With
                            ' 10, Procedures is read from position 9. With 11, IHPs is also read
                            ' from position 10. Only 12 or more digits supply Comments directly.
                            If chrStr.Length > 9 Then ' Has PROCEDURES page field
                                Add(New clsPgmAcc("tSI_Procedures", SharedFns.ParseInt(chrStr.Substring(9, 1))))

                                If chrStr.Length > 10 Then ' Has new IHPs page field
                                    Add(New clsPgmAcc("tSI_IHPs", SharedFns.ParseInt(chrStr.Substring(10, 1))))

                                    If chrStr.Length > 11 Then ' Has new Comments page field
                                        Add(New clsPgmAcc("tSI_Comments", SharedFns.ParseInt(chrStr.Substring(11, 1))))
                                    Else ' Base off of end of line. Has new IHPs -  but not new Comments page
                                        Add(New clsPgmAcc("tSI_Comments", reportLvl)) ' Base this on previous (end of line)
                                    End If
                                Else ' Base off of the lesser access
                                    Add(New clsPgmAcc("tSI_IHPs", bgn))
                                    Add(New clsPgmAcc("tSI_Comments", reportLvl)) ' Base this on previous (end of line)
                                End If
                            Else ' Has NO PROCEDURES page field, Base off of the lesser access
                                Add(New clsPgmAcc("tSI_Procedures", bgn))
                                Add(New clsPgmAcc("tSI_IHPs", bgn))
                                Add(New clsPgmAcc("tSI_Comments", reportLvl)) ' Base this on previous (end of line)
                            End If
                        Case "ADM"
                            Add(New clsPgmAcc("tADM", SharedFns.ParseInt(chrStr.Substring(0, 1)))) ' ADM Group
                            Add(New clsPgmAcc("tADM_School", SharedFns.ParseInt(chrStr.Substring(1, 1))))
                            Add(New clsPgmAcc("tADM_Staff", SharedFns.ParseInt(chrStr.Substring(2, 1))))
                            Add(New clsPgmAcc("tADM_Preferences", SharedFns.ParseInt(chrStr.Substring(3, 1))))
                            Add(New clsPgmAcc("tADM_System", SharedFns.ParseInt(chrStr.Substring(4, 1))))
                            Add(New clsPgmAcc("tADM_Immunizations", SharedFns.ParseInt(chrStr.Substring(5, 1))))
                            Add(New clsPgmAcc("tADM_Lists", SharedFns.ParseInt(chrStr.Substring(6, 1))))
                            Add(New clsPgmAcc("tADM_Reports", SharedFns.ParseInt(chrStr.Substring(7, 1))))
                            Add(New clsPgmAcc("tADM_Selections", SharedFns.ParseInt(chrStr.Substring(8, 1))))
                            Add(New clsPgmAcc("tADM_GroupChanges", SharedFns.ParseInt(chrStr.Substring(9, 1))))
                            Add(New clsPgmAcc("tADM_Colors", SharedFns.ParseInt(chrStr.Substring(10, 1))))
                        Case "PDA"
                            Add(New clsPgmAcc("tPDA", SharedFns.ParseInt(chrStr.Substring(0, 1))))
                        Case Else ' Handle Reporting accesses (new way)
                            ' Without Open_IRpts, no r entries are created, and every report
                            ' token, the sentinel included, is skipped.
                            If Open_IRpts Is Nothing Then Continue For
                            ' A report name containing "_" was split above; this joins it back, so
                            ' "a_b" is restored to "a_b".
                            If shrtKey.Length > 0 Then chrStr = shrtKey & "_" & chrStr
                            ' The first token that reaches here builds every report entry. If it
                            ' is the sentinel, the line named no reports, so all get level 1.
                            ' Otherwise all start at 0, and each named token is then set to 1 by
                            ' SetRptAccess below. Reaching the sentinel afterwards ends the loop.
                            ' Example: "... X Y EndOfString" builds all at 0, sets X and Y to 1,
                            ' then exits.
                            If allAccs OrElse chrStr = "EndOfString" Then
                                If allAccs AndAlso chrStr = "EndOfString" Then
                                    chrStr = ""
                                    reportLvl = 1   ' All must have a value if not default data
                                Else ' not all AndAlso <> end of line
                                    If Not allAccs Then Exit For
                                    reportLvl = 0   ' One fault throws them all!
                                End If
                                allAccs = False
                                If Open_IRpts Is Nothing Then Continue For
                                Dim reports As System.Collections.ObjectModel.Collection(Of String) = Nothing

                                ' rRpt and the six type keys always get 1. Each report name
                                ' returned for a type becomes the type key, "_" and the name, at
                                ' reportLvl. reportLvl is assigned just above before this point,
                                ' so the value from the SI case does not carry over.
                                Add(New clsPgmAcc("rRpt", 1)) ' Default to Reports allowed
                                For shrtKeyNdx = 0 To 5
                                    Dim rptTypeKey As String = ""
                                    Select Case shrtKeyNdx
                                        Case 0
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtStudent, 0, False)
                                            rptTypeKey = "rStd"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                        Case 1
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtVisit, 0, False)
                                            rptTypeKey = "rVst"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                        Case 2
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtAdmin, 0, False)
                                            rptTypeKey = "rAdm"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                        Case 3
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtLetter, 0, False)
                                            rptTypeKey = "rLtr"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                        Case 4
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtImmunization, 0, False)
                                            rptTypeKey = "rImm"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                        Case 5
                                            reports = Open_IRpts.Get_RptNames(INAReport.INARptType.rtScreening, 0, False)
                                            rptTypeKey = "rScr"
                                            Add(New clsPgmAcc(rptTypeKey, 1)) ' Default to Reports allowed
                                    End Select
                                    For groupLvl = 0 To reports.Count - 1
                                        Add(New clsPgmAcc(rptTypeKey & "_" & reports.Item(groupLvl), reportLvl))
                                    Next
                                Next

                            End If
                            ' Runs for every report token. For the sentinel in the all-allowed
                            ' case, chrStr has been emptied, and SetRptAccess ignores a blank key.
                            SetRptAccess(chrStr, 1)
                    End Select
                Next
            Catch ex As Exception
                ' Errors are logged and not rethrown, so a malformed line leaves a partly filled
                ' list.
                Share_Rpts.Put2LogFile("clsPgmAcc.AccessLevel(Set): Error - " & ex.Message)
            End Try
        End Set
    End Property

    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Returns the level of the first entry whose key equals ky, compared case-insensitively under
    ''' Option Compare Text. Returns 0 when no entry matches.
    ''' </summary>
    Public Function GetAccess(ByVal ky As String) As Integer
        Dim ndx1 As Integer
        Dim lvl As Integer = 0
        For ndx1 = 0 To Count() - 1
            If Me(ndx1).PgmKey = ky Then
                lvl = Me(ndx1).AccLevel
                Exit For
            End If
        Next
        Return lvl
    End Function

    ''' <summary>
    ''' Maps the first three letters of typ, case-insensitively, to a report key prefix: typ
    ''' "Student" with ky "X" looks up "rStd_X". The padding keeps Substring from throwing when typ
    ''' is shorter than three characters. An unknown type returns -1, distinct from the 0 returned
    ''' for a missing key.
    ''' </summary>
    Public Function GetAccess(ByVal typ As String, ByVal ky As String) As Integer
        Dim keystr As String
        Select Case (typ & "   ").Substring(0, 3).ToUpper()
            Case "ADM"
                keystr = "rAdm_" & ky
            Case "FOR"
                keystr = "rLtr_" & ky
            Case "IMM"
                keystr = "rImm_" & ky
            Case "SCR"
                keystr = "rScr_" & ky
            Case "STU"
                keystr = "rStd_" & ky
            Case "VIS"
                keystr = "rVst_" & ky
            Case Else
                Return -1
        End Select
        Return GetAccess(keystr)
    End Function

    ''' <summary>
    ''' Returns the highest level among entries whose key starts with grpType and is longer than it,
    ''' so the group's own entry is left out: "tSI" covers the tSI_ pages but not tSI. An empty
    ''' grpType, or no match, gives 0.
    ''' </summary>
    Public Function GetHighestLevel(ByVal grpType As String) As Integer
        Dim ndx1, ndx2 As Integer
        Dim lvl As Integer = 0
        ndx2 = grpType.Length
        If ndx2 = 0 Then Return lvl
        For ndx1 = 0 To Count() - 1
            With Me(ndx1)
                If .PgmKey.Length > ndx2 AndAlso .PgmKey.StartsWith(grpType) Then
                    If lvl < .AccLevel Then lvl = .AccLevel
                End If
            End With
        Next
        Return lvl
    End Function

    ''' <summary>
    ''' Sets one key's level while keeping the hierarchy, and ignores a blank key. A key with no "_"
    ''' is a group: tApp and rRpt are set without a check, a "t" group is refused if lvl is above
    ''' tApp's level, and any other group is refused if lvl is above rRpt's. A key with "_" is
    ''' refused if lvl is above its prefix's level, so "tSI_Visits" is checked against "tSI". A
    ''' refusal leaves the list unchanged.
    ''' </summary>
    Public Sub SetAccess(ByVal ky As String, ByVal lvl As Integer)
        Dim ndx1, ndx2 As Integer
        Dim pgm As String
        Dim isGroup As Boolean
        Dim all1 As Boolean = True

        If ky.Trim.Length = 0 Then Exit Sub

        ndx1 = ky.IndexOf("_"c) ' Possibilities: APP, group, pg, rpt
        isGroup = ndx1 = -1
        If isGroup Then ' Reporting or Group being set
            all1 = ky = "tApp" OrElse ky = "rRpt" ' May continue to set below list if false
            If Not all1 Then
                If ky.StartsWith("t") Then ' Group is being set
                    If GetAccess("tApp") < lvl Then Exit Sub ' Can NOT go higher than limit set by tApp!!
                Else ' Must start with an 'r' - report group being set
                    If GetAccess("rRpt") < lvl Then Exit Sub ' Can NOT go higher than limit set by rRpt!!
                End If
            End If
        Else
            all1 = False
            pgm = ky.Substring(0, ndx1)
            If GetAccess(pgm) < lvl Then Exit Sub
        End If

        For ndx1 = 0 To Count() - 1
            If Me(ndx1).PgmKey = ky Then
                ' A found group keeps isGroup true only when its old level was above lvl, so
                ' raising a group's level, or setting it to the same level, leaves its members
                ' alone.
                isGroup = isGroup AndAlso Me(ndx1).AccLevel > lvl
                Me(ndx1).AccLevel = lvl
                Exit For
            End If
        Next
        ' Caps members at the new level. For tApp or rRpt this covers every entry in the list, t
        ' and r alike; for another group it covers each entry whose key starts with ky. Example:
        ' SetAccess("tCV", 1) with tCV at 2 lowers every tCV_ page at 2 to 1 and leaves pages at 0
        ' or 1 as they are.
        If isGroup Then    ' Cut back on all lower levels
            ndx2 = ky.Length()
            For ndx1 = 0 To Count() - 1
                If all1 OrElse Me(ndx1).PgmKey.StartsWith(ky) Then
                    If Me(ndx1).AccLevel > lvl Then Me(ndx1).AccLevel = lvl
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sets every "r" key equal to ky or whose text after the first "_" equals ky, without the
    ''' level checks SetAccess makes. A blank ky is ignored.
    ''' </summary>
    Public Sub SetRptAccess(ByVal ky As String, ByVal lvl As Integer)
        Dim ndx1 As Integer
        If ky.Trim.Length = 0 Then Exit Sub

        For ndx1 = 0 To Count() - 1
            Dim pk As String = Me(ndx1).PgmKey
            ' For a key without "_", IndexOf gives -1 and Substring(0) is the whole key. A name
            ' listed under several report types, such as rStd_X and rVst_X, is set under each one
            ' for ky "X".
            If pk = ky OrElse pk.Substring(pk.IndexOf("_"c) + 1) = ky Then
                If pk.StartsWith("r") Then
                    Me(ndx1).AccLevel = lvl
                End If
            End If
        Next

    End Sub

End Class
