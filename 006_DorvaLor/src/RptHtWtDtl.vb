' Builds a detail report of height and weight screenings, one row per screening, showing BMI and
' its percentile. ReportStart narrows the base screening query to Ht/Wt records, loads and
' de-duplicates them, and cancels the report when there is no report data or no rows.
' Detail_Format uses CurrentIndex to pick a screening, loads its student, and fills the screener
' or name, disposition, date, height, weight, BMI and a bracketed note. Rows that print an
' overweight or obese category set showFootnote, which decides whether the group footer with the
' BMI footnote appears.
Option Compare Text

Imports DDCssLib
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns

Public Class RptHtWtDtl
    Inherits NABaseSubRpt

    Dim Scrns As Screenings
    Dim stdnts As Students
    Dim HWs As HtsWts

    ''' <summary>
    ''' Holds the obese label with "90" as a placeholder that Detail_Format replaces with the actual
    ''' percentile; it is empty when categories are off.
    ''' </summary>
    Dim obeseTxt As String

    '12/2/15
    Dim useStudName As Boolean = False
    ''' <summary>
    ''' Starts False and is set True only in Detail_Format; GroupFooter1_Format reads it.
    ''' </summary>
    Dim showFootnote As Boolean = False
    '12/27/17
    Dim showCDCcats As Boolean = True

    ''' <summary>
    ''' Detail_Format reads this on every row and ReportStart uses it to build obeseTxt, so set it
    ''' before the report runs.
    ''' </summary>
    Public Property DisplayCategories() As Boolean      'print or not
        Get
            Return showCDCcats
        End Get
        Set(ByVal value As Boolean)
            showCDCcats = value
        End Set
    End Property

    ''' <summary>
    ''' When True the first column shows the student name and Label1 reads "Name"; when False it
    ''' shows the screener and ReportStart calls Update_RevTbl for the first screening.
    ''' </summary>
    Public Property UseStudentName() As Boolean      'print or not
        Get
            Return useStudName
        End Get
        Set(ByVal value As Boolean)
            useStudName = value
        End Set
    End Property

    Private Sub RptHtWtDtl_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
        Dim selStr As String
        Dim txt As String
        Dim I As Integer
        '
        selStr = Tag.ToString
        '
        Share_Rpts.Table_Abbr("Screenings")
        Scrns = New Screenings
        '
        If ReportData Is Nothing Then Me.Cancel() : Exit Sub

        txt = AdjustSQL4Scrns(Me, "Ht/Wt")
        '3/12/18
        I = txt.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
        ' With no Where clause, the filter has to go before any Order By; otherwise it is appended
        ' to the end.
        If I = -1 Then
            I = txt.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
            If I <> -1 Then
                txt = txt.Insert(I, "Where Screening_Type = 'Ht/Wt' ")
            Else
                txt = txt & " Where Screening_Type = 'Ht/Wt'"
            End If
        Else
            txt = txt.Insert(I + 6, "(Screening_Type = 'Ht/Wt') And ")
        End If
        '
        RecordCount = Scrns.Load_col(txt)
        '
        Scrns.RemoveDups()
        ' RecordCount is reset after RemoveDups so the empty check and the trace log use the
        ' de-duplicated count.
        RecordCount = Scrns.Count
        '
        If naTrace Then Logit.LogMulti("RptHtWtDtl:Start - Selection='" & selStr & "'; Count=" & RecordCount.ToString)
        '
        If RecordCount > 0 Then
            stdnts = New Students
            '12/2/15
            If useStudName Then
                Label1.Text = "Name"
            Else
                Share_Rpts.Update_RevTbl(Scrns(0).Student_Key, -14, Scrns(0).School_No, ReportData)
            End If
        Else
            Me.Cancel() : Exit Sub
        End If
        '
        '12/17/18 - Remove all but Users
        Share_Rpts.InitAllUsers()
        HWs = New HtsWts
        '12/27/17 - Make BMI labels optional
        If showCDCcats Then
            ' A blank Wt_Text falls back to the default label; otherwise it is wrapped, so "Heavy"
            ' becomes "[Heavy* (90%)]".
            obeseTxt = DB_Access.Get_from_Lists(GetINISource("Global:Wt_Text"), "Global", "Wt_Text", "").Trim
            If obeseTxt.Length = 0 Then
                obeseTxt = "[Obese* (90%)]"
            Else
                obeseTxt = "[" & obeseTxt & "* (90%)]"
            End If
        Else
            obeseTxt = ""
            showFootnote = False
        End If
        '
        txt_ObesityNote.Text = "* " & BMI_Footnote()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Dim largePct As String = ""
        Dim txt As String = ""
        Dim txt2 As String = ""
        '
        Dim Age As Integer = 0
        Dim ht As Double
        Dim wt As Double
        Dim bmi As Double
        Dim dob As DateTime
        '
        Try

            ' Guards against CurrentIndex running past the loaded screenings.
            If CurrentIndex >= Scrns.Count Then Exit Sub
            '
            With Scrns(CurrentIndex)
                ' Clearing first keeps the previous row's student from being reused; the name
                ' becomes "[Unknown]" unless exactly one student matches.
                stdnts.Clear()
                stdnts.Load_col("Student_Key = " & .Student_Key.ToString, False)
                '
                If UseStudentName Then
                    If stdnts.Count = 1 Then
                        txt = stdnts(0).FullName(False)
                    Else
                        txt = "[Unknown]"
                    End If
                Else
                    If Scrns(CurrentIndex).Administered_By.Trim.Length = 0 Then
                        txt = ""
                    Else
                        ' The school number comes from the student when one was found, otherwise
                        ' from the screening.
                        txt = Share_Rpts.Get_Screener_Name(Scrns(CurrentIndex), If(stdnts.Count > 0, stdnts(0).School_No, .School_No), True)
                    End If
                End If

                txt_By.Text = txt

                ' Joins the flags with "/ ", so a completed and referred screening shows
                ' "Complete/ Referred"; an Under_Care of "Ref. Not Exa" prints as "Ref. Not Exam".
                txt = ""
                If .Completed Then
                    If txt.Length > 0 Then txt &= "/ "
                    txt &= "Complete"
                End If
                If .Referred Then
                    If txt.Length > 0 Then txt &= "/ "
                    txt &= "Referred"
                End If
                If .Under_Care.Trim.Length > 0 Then
                    If txt.Length > 0 Then txt &= "/ "
                    txt &= .Under_Care
                    If String.Compare(.Under_Care, "Ref. Not Exa", True) = 0 Then txt &= "m"
                End If

                txt_Disp.Text = txt


                '1/22/13
                If .Screening_Date < #1/3/1900# Then
                    lbl_Date.Text = ""
                Else
                    lbl_Date.Text = .Screening_Date.ToString("M/dd/yy")
                End If

                .HtWtParse(ht, wt)
                Lbl_Ht.Text = ht.ToString
                lbl_Wt.Text = wt.ToString

                txt = ""
                '12/4/17
                If ht > 24 OrElse wt > 24 Then
                    bmi = Share_Rpts.Calc_BMI(ht, wt)
                    ' Nothing gives DateTime.MinValue, which falls below the cutoff and yields
                    ' "[No d-o-b]".
                    If stdnts.Count > 0 Then dob = stdnts(0).Date_of_Birth Else dob = Nothing
                    If dob < #1/3/1900# Then
                        Age = 0
                        txt = "[No d-o-b]"
                    ElseIf .Screening_Date < #1/3/1900# Then
                        Age = 0
                        txt = "[Cannot determine age]"
                    Else
                        Age = Calc_Age(dob, .Screening_Date) 'Not rounding
                        '12/17/18
                        If Age > 216 Then
                            Age = 216 + (Age Mod 12)
                        End If
                        '12/17/15 - Move to State
                        HWs.InterpolateStats(stdnts(0).Gender, Age \ 12, Age Mod 12, "B", bmi, largePct, txt, txt2)
                        txt = txt.Replace("%", "")
                        '12/27/17
                        '12/17/18
                        If txt = "?" Then
                            If Age < 36 Then
                                txt = "[Cannot determine (age<3)]"
                            ElseIf Age >= (12 * 19) Then
                                txt = "[Cannot determine (age>18)]"
                            Else
                                txt = "[Cannot determine]"
                            End If
                        ElseIf showCDCcats Then
                            ' Age is reused to hold the rounded percentile. For example, "87.3"
                            ' rounds to 87, which is over 84 and below 95, giving "[Overweight*
                            ' (87.3%)]"; 0 gives no text and values under 6 are underweight.
                            Age = CInt(RoundNum(ParseDbl(txt), 1))
                            If Age = 0 Then
                                txt = ""
                            ElseIf Age < 6 Then
                                txt = "[Underweight (" & txt & "%)]"
                            ElseIf Age > 94 Then
                                txt = obeseTxt.Replace("90", txt)
                                showFootnote = True
                            ElseIf Age > 84 Then
                                txt = "[Overweight* (" & txt & "%)]"
                                showFootnote = True
                            Else
                                txt = "[Within normal range (" & txt & "%)]"
                            End If
                        ElseIf txt.Length > 0 Then
                            txt = "[" & txt & "%]"
                        End If
                    End If
                ElseIf ht = 0.0 AndAlso wt = 0.0 Then
                    txt = ""
                Else
                    bmi = 0.0
                    txt = "[Out of BMI range]"
                End If

                lbl_BMI.Text = bmi.ToString("##0.0")

                ' Trim drops the joining space when either the BMI note or the notes with starred
                ' text removed are empty.
                txt_Notes.Text = (txt & " " & Share_Rpts.RemoveStarredText(.Notes)).Trim
            End With

        Catch ex As Exception
            ' Errors in a row are passed to Err_Hndler, and the row keeps whatever fields were
            ' already set.
            Err_Hndler(ex, ReportData.UserCancelled, "RptHtWtDtl:Detail_Format")
        End Try
        '
    End Sub

    '
    Private Sub GroupFooter1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GroupFooter1.Format
        ' The footer shows only if some detail row printed a starred category.
        GroupFooter1.Visible = showFootnote
    End Sub

End Class
