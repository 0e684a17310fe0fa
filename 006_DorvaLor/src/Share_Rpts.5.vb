' Builds the text of a SQL Server LEFT JOIN between two tables, with the ON condition chosen from
' the pair of table abbreviations. Join_Tables gets each alias from Table_Abbr and writes the
' table-and-alias part. It then looks up the left alias in an outer Select Case and the right
' alias in an inner one to append the key columns that link them. Option Compare Text makes those
' Select Case matches ignore case. With cont True the result starts at " Left Join", so it can be
' appended to text that already names the left table.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports NAV4_DBAcc.Share_Db
Imports NAV4_DBAcc.Nav_Db
Imports GrapeCity.ActiveReports

Partial Public Module Share_Rpts

#Region " Join_Tables "
    ''' <summary>
    ''' Returns one join fragment, with no trailing space and no WHERE text. For example, if leftTbl
    ''' has abbreviation vl, rightTbl has vrv and cont is False, the result is "&lt;leftTbl&gt; as
    ''' vl (Nolock)  Left Join &lt;rightTbl&gt; as vrv (Nolock) On vl.Student_Key = vrv.Student_Key
    ''' And vl.Visit_No = vrv.Visit_No". If no case below fits the pair, the text ends at " On "
    ''' with no condition.
    ''' </summary>
    Public Function Join_Tables(ByVal leftTbl As String, ByVal rightTbl As String, ByVal cont As Boolean) As String

        Dim retStr As String = ""
        ' The abbreviation is used both as the SQL alias and as the key that picks the join
        ' columns. The column prefix keeps the case Table_Abbr returned, because it is built
        ' before the ToUpper calls below.
        Dim lt As String = Table_Abbr(leftTbl)
        Dim lk As String = lt & "."

        Dim rt As String = Table_Abbr(rightTbl)
        Dim rk As String = rt & "."


        ' With cont True the left table is left out, so the left alias must already be declared in
        ' the text this result is appended to.
        If cont = True Then
            retStr = ""
        Else
            ' (Nolock) is the SQL Server NOLOCK table hint, so the read takes no shared locks and
            ' may see uncommitted rows.
            retStr = leftTbl & " as " & lt & " (Nolock) "
        End If

        retStr = retStr & " Left Join "

        
        retStr = retStr & rightTbl & " as " & rt & " (Nolock)"

        retStr &= " On "


#Region " Join Codes "

        ' Uppercasing matters for the Contains test under the SCL case. String.Contains is ordinal
        ' and ignores Option Compare Text, unlike the Select Case matches.
        rt = rt.ToUpper
        lt = lt.ToUpper

        ' Each left alias has its own list of right aliases, so the mapping is not symmetric. For
        ' example, TCH to STD joins on School_No and Teacher_Key, and TCH to CKY joins on
        ' Source_Key. A pair absent from the inner list adds nothing.
        Select Case lt

            ' Student-level tables join to most others on Student_Key alone. CKY, VHR and TCH are
            ' different because their key columns have other names.
            Case "STD", "SWT", "ALR", "ALT", "II", "SCR"

                Select Case rt
                    Case "STD", "SWT", "HDV", "IWN", "IMN", "VWN", "VID", "IHP", "ALR", "ALT", "II", "IMM", _
                        "MED", "MG", "MGD", "MGT", "PRC", "SCR", "VMD", "VNN", "VSP", "VIA", "VIA", "VL", "VRV", "VPR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    ' CKY keeps the student key in a column named Source_Key, so every join to CKY
                    ' matches Source_Key.
                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"

                    ' VHR names its columns Stud_Key, Vst_No and Rev_No where other tables use
                    ' Student_Key, Visit_No and Revision_No.
                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    ' Only STD and SWT add School_No to the Teacher_Key match. The other left
                    ' tables in this branch match on Teacher_Key alone.
                    Case "TCH"
                        Select Case lt
                            Case "STD", "SWT"
                                retStr = retStr & lk & "School_No = "
                                retStr = retStr & rk & "School_No And "

                                retStr = retStr & lk & "Teacher_Key = "
                                retStr = retStr & rk & "Teacher_Key"

                            Case Else
                                retStr &= lk & "Teacher_Key = "
                                retStr &= rk & "Teacher_Key"
                        End Select

                    Case "SCL"
                        ' This branch's left aliases never include VST, so only STD and SWT get
                        ' the School_No condition. ALR, ALT, II or SCR joined to SCL leave the ON
                        ' clause empty.
                        If ",VST,STD,SWT,".Contains("," & lt & ",") Then
                            retStr &= lk & "School_No = "
                            retStr &= rk & "School_No"
                        End If

                End Select

            ' Visit-level tables are keyed by student, visit and, for most of them, revision. How
            ' many of those columns are matched depends on how much key the right table shares.
            Case "VL", "VWN", "VMD", "VNN", "VSP", "VIA", "VPR"

                Select Case rt

                    Case "STD", "SWT", "VID", "ALR", "ALT", "II", "IWN", "IMN", "IMM", "SCR", "IHP"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"


                    ' VRV is matched to visit number only, without Revision_No.
                    Case "VRV"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Visit_No"
                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"

                    ' Two revision-level visit tables match on all three key parts: Student_Key,
                    ' Visit_No and Revision_No.
                    Case "VL", "VWN", "VMD", "VNN", "VSP", "VIA", "VPR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Visit_No And "
                        retStr &= lk & "Revision_No = "
                        retStr &= rk & "Revision_No"


                    Case "MG", "MGT", "MGD"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    ' Only VPR shares Proc_Key and Seq_No with PRC. Other visit tables join PRC on
                    ' Student_Key only, so one visit row can pair with many PRC rows.
                    Case "PRC"
                        If lt = "VPR" Then
                            retStr &= lk & "Student_Key = "
                            retStr &= rk & "Student_Key And "
                            retStr &= lk & "Proc_Key = "
                            retStr &= rk & "Proc_Key And "
                            retStr &= lk & "Seq_No = "
                            retStr &= rk & "Seq_No"
                        Else
                            retStr &= lk & "Student_Key = "
                            retStr &= rk & "Student_Key"
                        End If


                    ' HDV stores its visit number in Highest_Daily, so the left Visit_No is
                    ' matched to that column.
                    Case "HDV"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Highest_Daily"

                    ' The same three-part visit key, matched against VHR's differently named
                    ' columns.
                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Vst_No And "
                        retStr &= lk & "Revision_No = "
                        retStr &= rk & "Rev_No"

                    ' MCD is joined by code, not by student: the visit table's Spec_Code matches
                    ' MCD's Med_Code.
                    Case "MCD"
                        retStr &= lk & "Spec_Code = "
                        retStr &= rk & "Med_Code"

                    Case "TCH"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Teacher_Key"

                End Select

            ' TCH as the left table joins student tables and VWN on teacher, plus school for STD
            ' and SWT only.
            Case "TCH"
                Select Case rt
                    Case "STD", "SWT", "VWN"
                        ' This Select Case repeats the right alias so that VWN, which shares the
                        ' outer case, gets Teacher_Key alone.
                        Select Case rt
                            Case "STD", "SWT"
                                retStr = retStr & lk & "School_No = "
                                retStr = retStr & rk & "School_No And "

                                retStr = retStr & lk & "Teacher_Key = "
                                retStr = retStr & rk & "Teacher_Key"

                            Case Else
                                retStr &= lk & "Teacher_Key = "
                                retStr &= rk & "Teacher_Key"
                        End Select


                    Case "CKY"
                        retStr &= lk & "Teacher_Key = "
                        retStr &= rk & "Source_Key"


                    Case "SCL"
                        retStr &= lk & "School_No = "
                        retStr &= rk & "School_No"

                End Select

            ' HDV's Highest_Daily acts as a visit number, so joins to visit tables pair it with
            ' Visit_No (or Vst_No for VHR).
            Case "HDV"
                Select Case rt
                    Case "STD", "SWT", "IWN", "IMN", "VID", "ALR", "ALT", "II", "IMM", "PRC", "MG", "MGD", "MGT", "SCR", "IHP"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    ' Joining HDV to itself matches student and Highest_Daily.
                    Case "HDV"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Highest_Daily = "
                        retStr &= rk & "Highest_Daily"


                    Case "VWN", "VMD", "VPR", "VNN", "VSP", "VIA", "VL", "VRV"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Highest_Daily = "
                        retStr &= rk & "Visit_No"

                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key And "
                        retStr &= lk & "Highest_Daily = "
                        retStr &= rk & "Vst_No"

                End Select

            ' Immunization tables share Student_Key and Immuniz_Code. IWN and IMM also have
            ' Treatment_No, which is added only when both sides have it.
            Case "IWN", "IMN", "IMM"

                Select Case rt

                    Case "STD", "SWT", "HDV", "VWN", "IMN", "ALR", "ALT", "II", "MG", "MGD", "MGT", "SCR", "VMD", "VNN", "VSP", "VIA", "VL", "VRV", "PRC", "VPR", "IHP"

                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"
                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    ' A left IMN reaches this three-part match too. IMN on the right falls into
                    ' the Student_Key-only case above.
                    Case "IWN", "IMM"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code And "
                        retStr &= lk & "Treatment_No = "
                        retStr &= rk & "Treatment_No"


                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    ' VID has no Treatment_No, so the match stops at Immuniz_Code.
                    Case "VID"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code"

                    ' STI is joined on Immuniz_Code alone, with no student key, so each code row
                    ' can match many students.
                    Case "STI"
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code"

                End Select

            ' The VHR-left cases mirror the visit-table branch, with VHR's own column names on the
            ' left side.
            Case "VHR"
                Select Case rt
                    Case "STD", "SWT", "VID", "ALR", "ALT", "II", "IWN", "IMN", "IMM", "MG", "MGD", "MGT", "SCR", "PRC", "IHP"
                        retStr &= lk & "Stud_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Stud_Key = "
                        retStr &= rk & "Source_Key"

                    ' Stud_Key, Vst_No and Rev_No are matched to the right table's Student_Key,
                    ' Visit_No and Revision_No.
                    Case "VL", "VWN", "VMD", "VNN", "VSP", "VIA", "VPR"
                        retStr &= lk & "Stud_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Vst_No = "
                        retStr &= rk & "Visit_No And "
                        retStr &= lk & "Rev_No = "
                        retStr &= rk & "Revision_No"

                    Case "VRV"
                        retStr &= lk & "Stud_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Vst_No = "
                        retStr &= rk & "Visit_No"

                    Case "VHR"
                        retStr &= lk & "Stud_Key = "
                        retStr &= rk & "Stud_Key And "
                        retStr &= lk & "Vst_No = "
                        retStr &= rk & "Vst_No And "
                        retStr &= lk & "Rev_No = "
                        retStr &= rk & "Rev_No"

                    Case "MCD"
                        retStr &= lk & "Spec_Code = "
                        retStr &= rk & "Med_Code"

                End Select

            ' VID on the left matches Immuniz_Code only against other immunization tables.
            ' Everything else is joined by student.
            Case "VID"

                Select Case rt
                    Case "STD", "SWT", "HDV", "VWN", "IMN", "ALR", _
                        "ALT", "II", "MG", "MGD", "MGT", "SCR", "VMD", "VNN", "VSP", "VIA", "VL", "VRV", "PRC", "VPR", "IHP"

                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    Case "IWN", "IMM", "VID"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code"


                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    Case "STI"
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code"

                End Select

            ' VRV carries no revision number, so its joins to visit tables stop at Visit_No.
            Case "VRV"
                Select Case rt
                    Case "STD", "SWT", "VID", "ALR", "ALT", "II", "IWN", "IMN", "IMM", "MG", "MGD", "MGT", "SCR", "PRC", "IHP"

                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"

                    Case "VL", "VWN", "VMD", "VNN", "VSP", "VIA", "VRV", "VPR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Visit_No"


                    Case "HDV"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Highest_Daily"

                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key And "
                        retStr &= lk & "Visit_No = "
                        retStr &= rk & "Vst_No"

                End Select

            ' STI joins only immunization tables, by code.
            Case "STI"
                Select Case rt
                    Case "IWN", "IMM", "STI", "VID"
                        retStr &= lk & "Immuniz_Code = "
                        retStr &= rk & "Immuniz_Code"

                End Select

            ' Medication tables share Student_Key, Med_Key and Med_No with each other and with
            ' VMD.
            Case "MG", "MGD", "MGT"
                Select Case rt
                    Case "VMD", "MG", "MGD", "MGT"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Med_Key = "
                        retStr &= rk & "Med_Key And "
                        retStr &= lk & "Med_No = "
                        retStr &= rk & "Med_No"

                    ' MLS is joined by Med_Key alone, with no student key.
                    Case "MLS"
                        retStr &= lk & "Med_Key = "
                        retStr &= rk & "Med_Key"

                    Case "STD", "SWT", "HDV", "IWN", "IMN", "VWN", "VID", "ALR", "ALT", _
                        "II", "IMM", "SCR", "VNN", "VSP", "VIA", "VL", "VRV", "IHP"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    Case "TCH"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Teacher_Key"

                End Select

            ' PRC rows are identified by Student_Key, Proc_Key and Seq_No together when joined to
            ' PRC or VPR.
            Case "PRC"
                Select Case rt
                    Case "PRC", "VPR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key And "
                        retStr &= lk & "Proc_Key = "
                        retStr &= rk & "Proc_Key And "
                        retStr &= lk & "Seq_No = "
                        retStr &= rk & "Seq_No"

                    Case "STD", "SWT", "HDV", "IWN", "IMN", "VWN", _
                        "VID", "ALR", "ALT", "II", "IMM", "SCR", "VMD", "VNN", "VSP", "VIA", "VL", "VRV", "IHP"

                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    Case "TCH"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Teacher_Key"

                End Select

            ' IHP joins the other student tables on Student_Key, with the usual CKY, VHR and TCH
            ' column names.
            Case "IHP"
                Select Case rt
                    Case "STD", "SWT", "HDV", "IWN", "IMN", "VWN", _
                        "VID", "ALR", "ALT", "II", "IMM", "SCR", "VMD", _
                        "VNN", "VSP", "VIA", "VL", "VRV", "IHP"

                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Source_Key"


                    Case "VHR"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Stud_Key"

                    Case "TCH"
                        retStr &= lk & "Student_Key = "
                        retStr &= rk & "Teacher_Key"
                End Select

            ' CKY on the left uses Source_Key wherever the other side uses its student or teacher
            ' key.
            Case "CKY"
                Select Case rt
                    Case "STD", "SWT", "HDV", "IWN", "IMN", "VWN", _
                        "VID", "ALR", "ALT", "II", "IMM", "MG", "MGD", _
                        "MGT", "SCR", "VMD", "VNN", "VSP", "VIA", "VL", "VRV", _
                        "PRC", "VPR", "IHP"

                        retStr &= lk & "Source_Key = "
                        retStr &= rk & "Student_Key"

                    Case "CKY"
                        retStr &= lk & "Source_Key = "
                        retStr &= rk & "Source_Key"

                    Case "VHR"
                        retStr &= lk & "Source_Key = "
                        retStr &= rk & "Stud_Key"

                    Case "TCH"
                        retStr &= lk & "Source_Key = "
                        retStr &= rk & "Teacher_Key"
                End Select

            ' SCL joins only school-bearing tables, on School_No.
            Case "SCL"
                Select Case rt
                    Case "STD", "SWT", "TCH"
                        retStr &= lk & "School_No = "
                        retStr &= rk & "School_No"

                End Select
        End Select
#End Region


        ' The result has no leading text when cont is True and ends without a trailing space, so
        ' the caller supplies any separator before the next clause.
        Return retStr
    End Function
#End Region

End Module
