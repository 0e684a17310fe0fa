' Builds the vision-screening detail subreport. At start it narrows the screening SQL to Vision
' rows, loads them, removes duplicates, and cancels when ReportData is missing or no rows remain.
' Each detail pass formats the screening at CurrentIndex: it looks up the student by key for the
' By column, then fills the disposition, eye results and a combined notes box. UseStudentName must
' be set before ReportStart runs, because ReportStart uses it to choose between relabelling the
' column and building revisions from the first row.
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts

Public Class RptVisionDtl
    Inherits NABaseSubRpt

    ''' <summary>
    ''' Filled once in ReportStart and indexed by CurrentIndex in every Detail_Format call.
    ''' </summary>
    Dim Scrns As Screenings
    ''' <summary>
    ''' Reused for each detail row: cleared, then reloaded with the students matching that row's
    ''' key.
    ''' </summary>
    Dim stdnts As Students

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private useStudName As Boolean = False
    ''' <summary>
    ''' When True, the By column shows the student's name under a "Name" header; otherwise it shows
    ''' the screener, and report revisions are built from the first row.
    ''' </summary>
    Public Property UseStudentName() As Boolean
        Get
            Return useStudName
        End Get
        Set(ByVal Value As Boolean)
            useStudName = Value
        End Set
    End Property

    Private Sub RptVisionDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim sSelect As String = Me.Tag.ToString

        'Set Vision table constants to match NURSE table
        Table_Abbr("Screenings")

        Scrns = New Screenings

        If ReportData Is Nothing Then
            Me.Cancel()
        Else
            Dim ss As String = AdjustSQL4Scrns(Me, "Vision")
            ' Example: "Select ... Where School_No = 5 Order By X" becomes "... Where
            ' (Screening_Type = 'Vision') And School_No = 5 Order By X", with the insert placed
            ' just past "Where ". With no Where clause, the filter goes before Order By, or is
            ' appended at the end.
            Dim iPos As Integer = ss.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
            If iPos = -1 Then
                iPos = ss.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
                If iPos <> -1 Then
                    ss = ss.Insert(iPos, "Where Screening_Type = '" & "Vision" & "' ")
                Else
                    ss &= " Where Screening_Type = '" & "Vision" & "'"
                End If
            Else
                ss = ss.Insert(iPos + 6, "(Screening_Type = '" & "Vision" & "') And ")
            End If

            RecordCount = Scrns.Load_col(ss)
            Scrns.RemoveDups()

            ' Recounted after RemoveDups, so the trace, the cancel test and the report use the
            ' de-duplicated count.
            RecordCount = Scrns.Count
            If naTrace Then Logit.LogMulti("RptVisionDtl:Start - Selection='" & sSelect & "'; Count=" & RecordCount.ToString)
            If RecordCount > 0 Then
                stdnts = New Students
                If useStudName Then
                    Me.Label8.Text = "Name"
                Else
                    'Use the first record to build ReportRevisions
                    Update_RevTbl(Scrns(0).Student_Key, -12, Scrns(0).School_No, ReportData)
                End If
            Else
                Me.Cancel()
                Exit Sub
            End If
        End If

        InitAllUsers()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim sVal As String = ""
        Dim sTemp As String = ""
        Dim sOut As String = ""

        Try
            If CurrentIndex < Scrns.Count Then
                With Scrns(CurrentIndex)
                    stdnts.Clear()
                    stdnts.Load_col("Student_Key = " & .Student_Key.ToString, False)

                    If UseStudentName Then
                        ' A name is shown only when exactly one student matches; zero or several
                        ' matches give "[Unknown]".
                        If 1 = stdnts.Count Then
                            sTemp = stdnts.Item(0).FullName(False)
                        Else
                            sTemp = "[Unknown]"
                        End If
                    Else
                        ' A blank Administered_By leaves the column empty. Otherwise the screener
                        ' is resolved with the student's school, falling back to the screening's
                        ' own school when no student was found.
                        If Scrns(CurrentIndex).Administered_By.Trim.Length = 0 Then
                            sTemp = ""
                        Else
                            If stdnts.Count > 0 Then
                                sTemp = Get_Screener_Name(Scrns(CurrentIndex), stdnts.Item(0).School_No, True)
                            Else
                                sTemp = Get_Screener_Name(Scrns(CurrentIndex), .School_No, True)
                            End If
                        End If
                    End If
                    txt_By.Text = sTemp
                    ' Cleared so the disposition builds from empty; the length checks add "/ "
                    ' between parts, e.g. Completed plus Referred gives "Complete/ Referred".
                    sTemp = ""

                    If .Completed Then
                        If sTemp.Length > 0 Then sTemp &= "/ "
                        sTemp &= "Complete"
                    End If
                    If .Referred Then
                        If sTemp.Length > 0 Then sTemp &= "/ "
                        sTemp &= "Referred"
                    End If
                    If .Under_Care.Trim.Length > 0 Then
                        If sTemp.Length > 0 Then sTemp &= "/ "
                        sTemp &= .Under_Care
                        ' A stored value of "Ref. Not Exa", in any letter case, gets "m" appended.
                        If String.Compare(.Under_Care, "Ref. Not Exa", True) = 0 Then sTemp &= "m"
                    End If
                    txt_Disp.Text = sTemp

                    ' Dates before 1/3/1900 count as unset and print blank.
                    If .Screening_Date < #1/3/1900# Then
                        lbl_Date.Text = ""
                    Else
                        lbl_Date.Text = .Screening_Date.ToString("M/dd/yy")
                    End If
                    lbl_Dist.Text = .Screening_Measure.Replace("+", "")
                    ' The Color measure has no per-eye values, so the eye and lens labels are
                    ' blanked.
                    If "Color".Equals(lbl_Dist.Text, StringComparison.InvariantCultureIgnoreCase) Then
                        lbl_LEye.Text = "" : lbl_REye.Text = "" : lbl_BEyes.Text = "" : lbl_Lenses.Text = ""
                    Else
                        ' sOut, sTemp and sVal receive the left, right and both-eyes results
                        ' parsed from Screening_Value.
                        VisionParse(.Screening_Value, sOut, sTemp, sVal)
                        lbl_LEye.Text = sOut
                        lbl_REye.Text = sTemp
                        lbl_BEyes.Text = sVal
                        If .Condition.Trim.Length = 0 Then
                            lbl_Lenses.Text = "None"
                        Else
                            lbl_Lenses.Text = .Condition
                        End If
                    End If
                    lbl_Chart.Text = .ExtraInfo
                    lbl_Pass.Text = .Result

                    ' Reused to collect the extra test lines, each indented and separated by CRLF.
                    sOut = ""
                    ' "ment" is appended after the stored value.
                    If .TestRes2.Trim.Length > 0 Then _
                            sOut &= "      Cover/Uncover: " & .TestRes2 & "ment"
                    If .TestRes1.Trim.Length > 0 Then
                        If sOut.Length > 0 Then sOut &= CRLF
                        sOut &= "      Corneal light reflex: Light reflection " & .TestRes1.ToLower
                    End If
                    If .Device.Trim.Length > 0 Then
                        If sOut.Length > 0 Then sOut &= CRLF
                        sOut &= "      Automated Screening: " & .Device
                    End If
                    If .ListItems.Trim.Length > 0 Then
                        ' Items separated by "~" are shown separated by "; ".
                        If .ListItems.Contains("~") Then
                            sTemp = .ListItems.Replace("~", "; ")
                        Else
                            sTemp = .ListItems
                        End If
                        If sOut.Length > 0 Then sOut &= CRLF
                        sOut &= "      Signs/Symptoms: " & sTemp
                    End If

                    ' Notes have their starred text removed, and a note that reads only "Group
                    ' Screening" is dropped. Any remaining notes come first, with the test lines
                    ' after them.
                    sTemp = RemoveStarredText(.Notes).Trim
                    If "Group Screening".Equals(sTemp, StringComparison.InvariantCultureIgnoreCase) Then sTemp = ""
                    If sTemp.Length > 0 AndAlso sOut.Length > 0 Then
                        sTemp &= CRLF & sOut
                    Else
                        If sOut.Length > 0 Then sTemp = sOut
                    End If

                    ' The notes box is hidden when there is nothing to show, so no empty area is
                    ' printed.
                    If sTemp.Length = 0 Then
                        Me.txt_Notes.Visible = False
                    Else
                        txt_Notes.Text = sTemp
                        Me.txt_Notes.Visible = True
                    End If
                End With
            End If
        Catch ex As Exception
            ' Any formatting error goes to Err_Hndler together with the report's UserCancelled
            ' flag.
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptVisionDtl:Detail_Format")
        End Try
    End Sub

End Class
