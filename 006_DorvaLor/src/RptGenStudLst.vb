' Builds a per-student detail line for a student list report, with the notes column filled from
' one of three lists chosen by the sub-report number. ReportStart runs first: it records the
' sub-report number in rptNo, sets the column header and creates the data-access collections.
' Detail_Format then runs once per data row. It skips students already printed and gathers that
' student's external documents, visit documents or IHP/EAP entries into one numbered text block.
' It also fills the grade, teacher, student, birth date and review-table fields.
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.GenDB
Imports GrapeCity.ActiveReports

Public Class RptGenStudLst

    ''' <summary>
    ''' Only 0, 1 or 2 is assigned here, in ReportStart, and Detail_Format's Select Case reads it to
    ''' choose the notes source.
    ''' </summary>
    Private rptNo As Integer
    Dim lclEDocs As NAV4_DBAcc.ExtDocuments
    Dim lclIHPs As NAV4_DBAcc.IHPs
    ''' <summary>
    ''' Created only when SubReportNo is 2, so only the rptNo = 2 branch of Detail_Format may touch
    ''' it.
    ''' </summary>
    Dim lclVsts As NAV4_DBAcc.Visit_Logs

    ''' <summary>
    ''' Must run before any Detail_Format call, because that handler uses the collections created
    ''' here and the rptNo set here.
    ''' </summary>
    Private Sub RptGenStudLst_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Dim HdrTx As String = "Notes"

        lclEDocs = New NAV4_DBAcc.ExtDocuments
        lclIHPs = New NAV4_DBAcc.IHPs

        If Me.ReportData.SubReportNo = 0 Then
            HdrTx = "Document name"
            rptNo = 0
        ElseIf Me.ReportData.SubReportNo = 1 Then
            HdrTx = "EAP/IHP name"
            rptNo = 1
        ElseIf Me.ReportData.SubReportNo = 2 Then
            HdrTx = "Date: Document name"
            rptNo = 2
            lclVsts = New NAV4_DBAcc.Visit_Logs
        End If
        Me.lbl_Hdr6.Text = HdrTx

    End Sub
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' These Static locals keep their values between Format calls of this report instance;
        ' ReccntNo still at zero marks the first call, which sets up the rest.
        Static ReccntNo As Integer
        Static lastRecNo As Integer
        Static isAdmin As Boolean
        Static StudsLst As List(Of Integer)
        Dim rtrn As Integer
        Dim FullTx As String
        Dim Temp1 As String
        Dim TempNo As Integer
        Dim Wrk1 As String
        Dim Wrk2 As String
        Dim WktDt As DateTime
        Dim ndx2 As Integer
        Dim ndx3 As Short

        Dim StudNo As Integer
        Dim reviewType As Integer
        Dim schlNo As Short

        Try

            If dr Is Nothing Then Exit Sub

            If ReccntNo = 0 Then          'first time?
                lastRecNo = -1
                isAdmin = NA_Globals.IsAdministrator
                StudsLst = New List(Of Integer)
            End If

            Me.CurrentRecord += 1
            ReccntNo += 1

            ' A student can appear on more than one data row; a repeat only advances to the next
            ' record without printing, so each student prints once.
            StudNo = drInt(dr, "Student_Key")
            If StudsLst.Contains(StudNo) Then
                Me.LayoutAction = LayoutAction.NextRecord
                Exit Sub
            End If
            StudsLst.Add(StudNo)

            FullTx = ""
            ' Every branch joins lines with CRLF and numbers them from 1, e.g. two documents give
            ' "1) A" CRLF "2) B".
            Select Case rptNo
                Case 0, 2   'external docus
                    lclEDocs.Clear()
                    If rptNo = 0 Then
                        rtrn = lclEDocs.Get_ExtDocs(StudNo, "External Docus")
                    Else
                        rtrn = lclEDocs.Get_ExtDocs(StudNo, "Visit Docus")
                    End If
                    ' A student with no documents of the requested kind gets PrintSection alone,
                    ' and the handler returns before any text field is set.
                    If rtrn = 0 Then  'no notes ???
                        Me.LayoutAction = LayoutAction.PrintSection
                        Exit Sub
                    End If
                    For ndx2 = 0 To lclEDocs.Count() - 1
                        If ndx2 > 0 Then FullTx &= CRLF
                        Wrk1 = lclEDocs.Item(ndx2).ShortDescription.Trim
                        If Wrk1.Length = 0 Then Wrk1 = "[not named]"
                        If rptNo = 2 Then
                            'first calc a section no
                            TempNo = lclEDocs.Item(ndx2).Seq_No \ 10
                            lclVsts.Clear()
                            rtrn = lclVsts.Get_Log(StudNo, TempNo)
                            If rtrn > 0 Then
                                WktDt = lclVsts.Item(0).Visit_Date
                                Wrk1 = WktDt.ToString("MM/dd/yy") & ": " & Wrk1
                            Else  'check as if seq_no was table one
                                TempNo = lclEDocs.Item(ndx2).Seq_No \ 100
                                rtrn = lclVsts.Get_Log(StudNo, TempNo)
                                If rtrn > 0 Then
                                    WktDt = lclVsts.Item(0).Visit_Date
                                    Wrk1 = WktDt.ToString("MM/dd/yy") & ": " & Wrk1
                                Else
                                    Wrk1 = "[???]: " & Wrk1
                                End If
                            End If
                        End If
                        FullTx &= (ndx2 + 1).ToString & ") " & Wrk1
                    Next

                Case 1  'iHPs
                    lclIHPs.Clear()
                    rtrn = lclIHPs.Get_IHPs(StudNo)
                    If rtrn > 0 Then
                        For ndx2 = 0 To lclIHPs.Count() - 1
                            If FullTx.Length > 0 Then FullTx &= CRLF
                            Wrk1 = lclIHPs.Item(ndx2).IHP_Name.Trim
                            If Wrk1.Length = 0 Then Wrk1 = "[not named]"
                            ' The tests run in order: 1 to 4 are exact matches, then above 1000
                            ' counts as EAP before above 100 counts as custom. So 1500 is "[EAP]",
                            ' 150 is "[Custom IHP]", and 5 to 100 or zero give "[??? IHP]".
                            ndx3 = lclIHPs.Item(ndx2).IHP_No
                            If ndx3 = 1 Then
                                Wrk1 = "[Custom IHP] " & Wrk1
                            ElseIf ndx3 = 2 Then
                                Wrk1 = "[Diabetes IHP] " & Wrk1
                            ElseIf ndx3 = 3 Then
                                Wrk1 = "[Asthma IHP] " & Wrk1
                            ElseIf ndx3 = 4 Then
                                Wrk1 = "[Seizure IHP] " & Wrk1
                            ElseIf ndx3 > 1000 Then
                                Wrk1 = "[EAP] " & Wrk1
                            ElseIf ndx3 > 100 Then
                                Wrk1 = "[Custom IHP] " & Wrk1
                            Else
                                Wrk1 = "[??? IHP] " & Wrk1
                            End If
                            If Wrk1.Length > 0 Then FullTx &= (ndx2 + 1).ToString() & ") " & Wrk1
                        Next
                    End If
                    ' No IHP entries, or a failed lookup, leaves FullTx empty, and the row is
                    ' handled like the no-documents case above.
                    If FullTx.Length = 0 Then
                        Me.LayoutAction = LayoutAction.PrintSection
                        Exit Sub
                    End If

                Case Else   'bad....
                    FullTx = "???"
            End Select

            Me.txt_Descrip.Text = FullTx

            ' From here on, the row is printed and the report moves to the next record.
            Me.LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection      'need this for this report

            'grade level....
            ndx2 = drShrt(dr, "Yr_Started_K")
            If ndx2 = 0 Then
                Wrk1 = ""
            Else
                ndx2 = Calc_Grade(ndx2)
            End If
            ' Administrators see "School_No:grade", with grades 1 to 12 as plain numbers and any
            ' other value passed to Convert_Grade. Everyone else always gets Convert_Grade.
            If isAdmin Then
                If (ndx2 < 1) Or (ndx2 > 12) Then
                    Wrk1 = Convert_Grade(ndx2)
                Else
                    Wrk1 = ndx2.ToString()
                End If
                Wrk1 = drShrt(dr, "School_No").ToString & ":" & Wrk1
            Else
                Wrk1 = Convert_Grade(ndx2)
            End If
            Me.txt_Grade.Text = Wrk1

            'teachers name
            Temp1 = drStr(dr, "TLast_Name").Trim
            Wrk1 = drStr(dr, "TFirst_Name").Trim
            Wrk2 = drStr(dr, "TMiddle_Initial").Trim
            Wrk1 = Bld_Name(Temp1, Wrk1, Wrk2)
            Me.txt_Teacher.Text = Wrk1

            'student name
            Temp1 = drStr(dr, "Last_Name").Trim
            Wrk1 = drStr(dr, "First_Name").Trim
            Wrk2 = drStr(dr, "Middle_Initial").Trim
            Wrk1 = Bld_Name(Temp1, Wrk1, Wrk2)
            Temp1 = drStr(dr, "Student_ID").Trim
            If Temp1.Length > 0 Then
                Wrk1 &= CRLF & Temp1
            End If
            Me.txt_Student.Text = Wrk1

            'DOB
            WktDt = drDat(dr, "Date_of_Birth")
            If WktDt > #1/3/1900# Then
                Wrk2 = WktDt.ToString("MM/dd/yy")
            Else
                Wrk2 = "[Unknown]"
            End If
            Me.txt_DOB.Text = Wrk2

            ' Runs only for students that reached this point, i.e. once per printed student, using
            ' the review type from ReportData.
            reviewType = ReportData.ReviewType
            schlNo = drShrt(dr, "School_No")
            Update_RevTbl(StudNo, reviewType, schlNo, ReportData)

        Catch ex As Exception
            ' Any exception in this row goes to Err_Hndler along with the report's UserCancelled
            ' flag.
            Call Err_Hndler(ex, Me.ReportData.UserCancelled, "RptGenStudLst:Detail_Format")
        End Try

    End Sub
End Class
