' Builds a per-teacher complaint report. It groups reader rows by school, grade and sender, counts
' the students in each group and tallies the complaint categories found in two text columns.
' DataInitialize runs CollectData, which drains dr into colData and closes the reader, then
' retrieves data into MyBase.dr. Detail_Format then prints one group per detail row by walking
' colData with a static index. Complaint lines are listed with the highest count first.
Option Compare Text
Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports DorvaLor.RptStuf
Public Class RptTchrCmplnt
    Inherits NABaseRpt

    ''' <summary>
    ''' Set from the distinct school numbers seen; when above one, each grade label carries its
    ''' school number.
    ''' </summary>
    Dim numSchools As Short
    ''' <summary>
    ''' One entry per distinct key, in order of first appearance, so its indices match tcrs.
    ''' </summary>
    Dim colData As List(Of clsTchrCmplnt)

    Private Sub RptTchrCmplnt_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Me.ShowRecordCount = False
    End Sub

    Private Sub RptTchrCmplnt_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        CollectData()
        Me.ReportData.RetrieveData(1)
        MyBase.dr = Me.ReportData.Recordset
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static, so it keeps its value between Format calls on this instance and is never reset
        ' here.
        Static rowIdx As Integer

        Try
            If colData.Count <= rowIdx Then
                Me.StopReading = True
                Exit Sub
            End If
            Dim tc As clsTchrCmplnt = colData(rowIdx)
            If numSchools > 1 Then
                ' School 5, grade 3 gives "5-3".
                txt_Grade.Text = tc.School_No.ToString & "-" & tc.Grade.ToString
            Else
                txt_Grade.Text = NAV4_DBAcc.SharedFns.Convert_Grade(tc.Grade)
            End If
            txt_TeacherName.Text = tc.Teacher_Name
            txt_numStuds.Text = tc.NumStuds.ToString("###,##0")
            txt_Complaints.Text = ShowComplaints(tc)

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTchrCmplnt:CollectData")
        Finally
            ' Runs even after an error, so a failing row is skipped rather than retried, and
            ' reading stops once the last group is printed.
            rowIdx += 1
            If colData.Count <= rowIdx Then
                Me.StopReading = True
            End If
        End Try
    End Sub

    Private Sub CollectData()

        ' Reset first so an early exit leaves zero schools.
        numSchools = 0
        If dr Is Nothing Then Exit Sub
        Try
            Dim cnt As Integer = 0
            Me.colData = New List(Of clsTchrCmplnt)
            Dim i As Integer
            Dim schlNo As Short
            Dim gr As Short
            Dim tcrs As New List(Of String)
            Dim schools As New List(Of Short)
            Dim notes As New ObjectModel.Collection(Of String)
            Dim fr As String
            Dim key As String
            Dim tc As clsTchrCmplnt

            If dr.HasRows Then
                Do While dr.Read()
                    fr = GenDB.drStr(dr, "SentFrom").Trim
                    If fr.Length = 0 Then fr = "(Not specified)"
                    schlNo = GenDB.drShrt(dr, "School_No")
                    gr = GenDB.drShrt(dr, "Yr_Started_K")
                    gr = NAV4_DBAcc.SharedFns.Calc_Grade(gr)
                    ' School 7, grade 4, sender "Smith" gives "00704Smith"; padding keeps school
                    ' and grade from running together.
                    key = schlNo.ToString.PadLeft(3, "0"c) & gr.ToString.PadLeft(2, "0"c) & fr
                    i = tcrs.IndexOf(key)

                    If i = -1 Then
                        tcrs.Add(key)
                        i = tcrs.Count - 1
                        tc = New clsTchrCmplnt
                        tc.School_No = schlNo
                        tc.Grade = gr
                        tc.Teacher_Name = fr
                        colData.Add(tc)
                        tc = Nothing
                        If schools.Contains(schlNo) = False Then schools.Add(schlNo)
                    End If
                    ' tcrs and colData are appended together, so the key index is also the group
                    ' index.
                    tc = colData(i)
                    tc.NumStuds += 1
                    ' notes refers to the group's own collection, so adding a name updates tc
                    ' directly; NumComplaints is kept parallel by index.
                    notes = tc.Complaints
                    'Student's explanation counts as a complaint
                    'It can be the only complaint, or one of lots of complaints
                    For ndx As Integer = 0 To 1
                        If ndx = 0 Then
                            key = Share_Rpts.StrDeb(GenDB.drStr(dr, "Student_Explanation"))
                            If key.Length > 0 Then
                                ' Free text without a leading bracket counts once as Other.
                                If key.StartsWith("[") = False Then key = "[Other]"
                            End If
                        Else
                            ' One description can yield a medication tag and a procedure tag, e.g.
                            ' "MISSED MED: X, PRN PROC" gives "[Missed Med][PRN Procedure]".
                            fr = Share_Rpts.StrDeb(GenDB.drStr(dr, "ShortDescrip")).ToUpper
                            key = ""
                            If fr.Contains("DAILY MED") OrElse fr.Contains("MED GIVEN") Then
                                key &= "[Daily Med]"
                            ElseIf fr.Contains("PRN MED") Then
                                key &= "[PRN Med]"
                            Else
                                If fr.Contains("MISSED MED:") Then
                                    key &= "[Missed Med]"
                                End If
                            End If
                            If fr.Contains("MISSED PROCEDURE:") Then
                                key &= "[Missed Procedure]"
                            Else
                                If fr.Contains("PRN PROC") Then
                                    key &= "[PRN Procedure]"
                                ElseIf fr.Contains("PROCEDURE") Then
                                    key &= "[Daily Procedure]"
                                End If
                            End If
                        End If
                        If key.Length > 0 Then
                            ' Peels off bracketed names one at a time: "[A] [B]" counts A, then B.
                            ' Trailing text that does not start with "[" is dropped, and a missing
                            ' "]" counts as Other and ends the loop.
                            Do While key.StartsWith("[")
                                i = key.IndexOf("]"c)
                                If i = -1 Then
                                    fr = "Other"
                                    key = ""
                                Else
                                    fr = key.Substring(1, i - 1).Trim
                                    If i + 1 < key.Length Then
                                        key = key.Substring(i + 1).TrimStart
                                    Else
                                        key = ""
                                    End If
                                End If
                                ' A new name gets a zero count added alongside so that both lists
                                ' stay aligned.
                                i = notes.IndexOf(fr)
                                If i = -1 Then
                                    notes.Add(fr)
                                    tc.NumComplaints.Add(0)
                                    i = notes.Count - 1
                                End If
                                tc.NumComplaints(i) += 1
                            Loop
                        End If
                    Next
                    ' Progress reports rows read, not groups.
                    cnt += 1
                    ReportData.callingForm.Progress = cnt
                    Do_Events()
                Loop
                ' Set only when rows were read, so an empty reader leaves zero schools.
                Me.numSchools = CShort(schools.Count)
            End If
            ReportData.callingForm.Progress = colData.Count
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTchrCmplnt:CollectData")
        Finally
            ' Closes the reader whether or not the loop finished.
            RptStuf.DB_Access.CloseDataReader(dr)
        End Try
    End Sub
    Private Function ShowComplaints(ByVal tc As clsTchrCmplnt) As String

        Dim rv As String = ""
        Dim nc As String
        Dim fr As String
        Dim i As Integer
        ' Last index; -1 means the group has no complaints.
        Dim iColl As Integer = tc.Complaints.Count - 1

        If iColl = -1 Then Return ""

        Dim names(iColl) As String
        Dim xrefs(iColl) As Integer
        Dim Complaints As List(Of String)  'collection for sorted Complaints (names)
        Dim NumComplaints As List(Of Integer) 'collection for sorted Complaints (counts)
        With tc.NumComplaints
            For i = 0 To iColl
                ' Counts are zero-padded, e.g. 12 becomes "000012", so a text sort orders them
                ' numerically.
                names(i) = .Item(i).ToString("000000")
            Next
        End With
        Call NAV4_DBAcc.SharedFns.Sort_strs(names, xrefs)

        'create collections in sorted order

        Complaints = New List(Of String)
        NumComplaints = New List(Of Integer)
        ' The code reads xrefs as original indices in ascending count order, so walking it
        ' backwards lists the highest counts first.
        For i = iColl To 0 Step -1
            Complaints.Add(tc.Complaints(xrefs(i)))
            NumComplaints.Add(tc.NumComplaints(xrefs(i)))
        Next
        For i = 0 To iColl
            nc = Complaints(i)
            ' A stored "~~~" name is displayed as Other.
            If nc = "~~~" Then nc = "Other"
            fr = NumComplaints(i).ToString("###,##0")
            ' Each complaint goes on its own line, e.g. "Daily Med - 3".
            If i > 0 Then rv &= RptStuf.CRLF
            rv = rv & nc & " - " & fr
        Next
        Return rv
    End Function

End Class
