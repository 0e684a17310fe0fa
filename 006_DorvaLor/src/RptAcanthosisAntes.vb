' Builds an ActiveReports section report of students whose acanthosis screening failed or carries
' a value. ReportStart builds the shared filter in SQLClause and decides which student property
' holds ethnicity. GrpHdr_Format runs two queries per grade: distinct students screened, and
' students whose newest screening is abnormal. Detail_Format loads the student and the screening
' dated by the ethnicity box, skips repeated or normal rows, and fills the result, referral,
' treatment, blood pressure and height/weight cells. Option Compare Text makes string comparisons
' such as Result <> "Fail" and Screening_Value > "0" case-insensitive text comparisons.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.Share_Rpts
Imports DorvaLor.RptStuf
Imports NAV4_DBAcc

Public Class RptAcanthosisAntes
    ''' <summary>
    ''' Scrns and studs are created once in ReportStart and cleared and reloaded for each detail
    ''' row.
    ''' </summary>
    Dim Scrns As Screenings
    Dim studs As Students
    ''' <summary>
    ''' Caller's filter plus the Acanthosis condition; GrpHdr_Format reuses it for both per-grade
    ''' queries.
    ''' </summary>
    Dim SQLClause As String
    Dim SQLClauseAN As String
    ''' <summary>
    ''' Selects which student property Detail_Format shows as ethnicity: 0 Custom, 1 Insurance_Type,
    ''' 2 Custom2, 3 Custom4, -1 none.
    ''' </summary>
    Dim EthnicityFld As Integer
    Dim includeSchl As Boolean

    Private Sub RptAcanthosisAntes_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
        Dim scrTbl As String
        scrTbl = Table_Abbr("Screenings")

        ShowRecordCount = False
        ' An empty caller filter starts a new Where, so the result is either "<filter> And
        ' <abbr>.Screening_Type = 'Acanthosis'" or "Where <abbr>.Screening_Type = 'Acanthosis'".
        SQLClause = SQL_Stmt_Get(ReportData)
        If SQLClause.Length > 0 Then
            SQLClause = SQLClause & " And "
        Else
            SQLClause = "Where "
        End If
        SQLClause = SQLClause & scrTbl & ".Screening_Type = 'Acanthosis'"

        SQLClauseAN = SQLClause & " And ("
        SQLClauseAN &= scrTbl & ".Result = 'Fail'"
        SQLClauseAN &= " Or " & scrTbl & ".Screening_Value > '0')"
        ' Appending with a leading comma assumes an order-by already exists; it puts the newest
        ' screening first within the existing sort keys.
        ReportData.sqlClause_OrderBy &= ", " & scrTbl & ".Screening_Date desc"

        Scrns = New Screenings
        studs = New Students

        includeSchl = NA_Globals.IsAdministrator

        ' Grouping on the kindergarten start year makes the header fire once per grade.
        GrpHdr.DataField = "Yr_Started_K" 'Use for totals
        ' The four list settings are tested in this order and the first whose value starts with
        ' "ETHNIC" wins, so a later match is ignored.
        If DB_Access.Get_from_Lists(GetINISource("Global:" & "Custom"), "Global", "Custom", "").Trim.ToUpper.StartsWith("ETHNIC") Then
            EthnicityFld = 0
        ElseIf DB_Access.Get_from_Lists(GetINISource("Global:" & "Custom2"), "Global", "Custom2", "").Trim.ToUpper.StartsWith("ETHNIC") Then
            EthnicityFld = 1
        ElseIf DB_Access.Get_from_Lists(GetINISource("Global:" & "Custom2_List"), "Global", "Custom2_List", "").Trim.ToUpper.StartsWith("ETHNIC") Then
            EthnicityFld = 2
        ElseIf DB_Access.Get_from_Lists(GetINISource("Global:" & "Custom4"), "Global", "Custom4", "").Trim.ToUpper.StartsWith("ETHNIC") Then
            EthnicityFld = 3
        Else
            EthnicityFld = -1
        End If

    End Sub
    '---
    Private Sub GrpHdr_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GrpHdr.Format
        ' Starts at -99 so the first group is always processed; it keeps its value between calls
        ' on the same report instance.
        Static prevGrp As Integer = -99
        Dim Data_Reader As SqlClient.SqlDataReader = Nothing
        Dim ReadStr As String
        Dim grp As Integer
        Dim grpTbl, scrTbl, ReadQuery As String

        ' With no start year the header keeps whatever text it showed last.
        If Fields("Yr_Started_K").Value Is Nothing Then Exit Sub
        grp = CInt(Fields("Yr_Started_K").Value)
        If grp = prevGrp Then Exit Sub 'We only do something when the grade level changes
        prevGrp = grp

        txt_Grade.Text = Convert_Grade(Calc_Grade(grp)) & ":"

        'Total in grade
        grpTbl = Table_Abbr(ReportData.MainTable)
        ReadQuery = "Select count(Distinct " & grpTbl & ".Student_Key) From " & Bld_JoinClause(ReportData.TableList)
        ' After ReportStart SQLClause always holds at least the Acanthosis condition, so the query
        ' extends it with And.
        If SQLClause.Length = 0 Then
            ReadQuery &= " Where"
        Else
            ReadQuery &= " " & SQLClause & " And"
        End If
        ReadQuery &= " Yr_Started_K = " & grp.ToString
        ' Screenings with an N/A result are left out of the grade total.
        ReadQuery &= " And " & Table_Abbr("Screenings") & ".Result <> 'N/A'"

        Try
            ' An empty scalar shows "---" and any failure "???"; "###,##0" turns 1234 into "1,234"
            ' and 0 into "0".
            ReadStr = DB_Access.ScalarResult(NA_Globals.DBType, ReadQuery)
            If ReadStr.Length = 0 Then
                ReadStr = "---"
            Else
                ReadStr = CInt(ReadStr).ToString("###,##0")
            End If
        Catch ex As Exception
            ReadStr = "???"
        End Try
        txt_TotalInGrade.Text = "   " & ReadStr & "   "

        scrTbl = Table_Abbr("Screenings")

        'Count with abnormialities or comments
        ReadQuery = "Select " & grpTbl & ".Student_Key, " & scrTbl & ".Result, " & scrTbl & ".Screening_Value"
        ReadQuery &= " From " & Bld_JoinClause(ReportData.TableList)
        ReadQuery &= " " & SQLClause & " And Yr_Started_K = " & grp.ToString
        ReadQuery &= " And " & grpTbl & ".Student_Key IS NOT NULL"
        ' Sorting by student then newest date puts each student's latest screening first, which
        ' the loop below depends on.
        ReadQuery &= " Order by " & grpTbl & ".Student_Key, " & scrTbl & ".Screening_Date desc"

        Try
            Dim ReadInt, PrevStud, TotAN As Integer
            Dim ReadValue As String

            ' -999 never equals a real key, so the first row always starts a new student.
            PrevStud = -999
            TotAN = 0

            Data_Reader = DB_Access.Run_SQL_Select(NA_Globals.DBType, ReadQuery)
            If Data_Reader.HasRows Then
                Do While Data_Reader.Read
                    ' A null key reads as -1 and is not counted.
                    ReadInt = CatchNullI(Data_Reader, 0, -1)
                    If ReadInt > 0 Then
                        ' Only the first row for a student is judged; for rows (Pass newest, Fail
                        ' older) the student is not counted because the newest result is Pass.
                        If ReadInt <> PrevStud Then
                            ReadStr = CatchNullC(Data_Reader, 1).Trim.ToUpper
                            ReadValue = CatchNullC(Data_Reader, 2).Trim
                            ' The value test is a text comparison: "2" counts, while "" and "0" do
                            ' not.
                            If ReadStr = "FAIL" OrElse ReadValue > "0" Then TotAN += 1
                        End If
                    End If
                    ' Updated on every row, including ones with a null key.
                    PrevStud = ReadInt
                Loop
            End If

            ReadStr = TotAN.ToString("###,##0")
        Catch ex As Exception
            ReadStr = "???"
        Finally
            ' The reader is closed in Finally so a failed read does not leave it open.
            If Data_Reader IsNot Nothing Then Data_Reader.Close()
        End Try
        txt_TotalWithAN.Text = "   " & ReadStr & "   "
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' Holds the last student key handled, so consecutive rows for that student print only
        ' once.
        Static prevRecord As Integer = -999
        Dim ReadStr, wrkStr As String
        Dim ReadInt, rtnCode As Integer
        Dim ReadDate As DateTime

        Try
            ReadInt = -1
            ' The ID box arrives holding the student key and is overwritten with the name before
            ' rendering.
            ReadStr = txt_IDNumber.Text.Trim
            If ReadStr.Length > 0 Then
                ReadInt = ParseInt(ReadStr, -1)
                If ReadInt > 0 Then
                    studs.Clear()
                    ' Exactly one matching student is required; zero or several skip the row.
                    If studs.Load_col("Student_Key = " & ReadStr, False) = 1 Then
                        txt_IDNumber.Text = studs(0).FullName

                        If naTrace Then Logit.LogMulti("Student record retrieved")
                    Else
                        ' NextRecord without PrintSection moves on without printing this row.
                        LayoutAction = LayoutAction.NextRecord
                        Exit Sub
                    End If
                Else
                    LayoutAction = LayoutAction.NextRecord
                    Exit Sub
                End If
            Else
                LayoutAction = LayoutAction.NextRecord
                Exit Sub
            End If

            ' prevRecord is set only after a normal result or a printed row, so rows skipped
            ' earlier do not block later ones.
            If prevRecord = ReadInt Then
                LayoutAction = LayoutAction.NextRecord
                Exit Sub
            End If

            'Put the identifiers into the first field
            With studs(0)
                ReadStr = .FullName
                If .Student_ID.Trim.Length > 0 Then
                    If includeSchl Then
                        ' For administrators the school number is inserted before the ID, giving
                        ' "Name / School:ID".
                        ReadStr = ReadStr & " / " & drShrt(dr, "School_No").ToString & ":" & .Student_ID
                    Else
                        ReadStr = ReadStr & " / " & .Student_ID
                    End If
                End If
                txt_IDNumber.Text = ReadStr
            End With

            ' The ethnicity box is bound to the screening date here; it is read as a date before
            ' being replaced with ethnicity, and blank or non-date text becomes 1/1/1900.
            ReadStr = txt_Ethnicity.Text.Trim
            If ReadStr.Length = 0 Then
                ReadDate = #1/1/1900#
            ElseIf IsDate(ReadStr) Then
                ReadDate = CDate(ReadStr)
            Else
                ReadDate = #1/1/1900#
            End If

            Select Case EthnicityFld
                Case 0 : txt_Ethnicity.Text = studs(0).Custom
                Case 1 : txt_Ethnicity.Text = studs(0).Insurance_Type
                Case 2 : txt_Ethnicity.Text = studs(0).Custom2
                Case 3 : txt_Ethnicity.Text = studs(0).Custom4
                Case Else : txt_Ethnicity.Text = ""
            End Select

            ' For Texas schools any ethnicity value containing a tilde is shown as "Two or more
            ' races".
            If Lcl_School.State = "TX" AndAlso txt_Ethnicity.Text.Contains("~") Then
                txt_Ethnicity.Text = "Two or more races"
            End If
            ' Reloads the exact Acanthosis screening for this student and date; (Nolock) reads
            ' without taking shared locks.
            ReadStr = "Select * from Screenings (Nolock)"
            ReadStr &= " Where Student_Key = " & ReadInt.ToString
            ReadStr &= " And Screening_Type = 'Acanthosis'"
            ReadStr &= " And Screening_Date = " & Prep_Fld(ReadDate)

            Scrns.Clear()
            rtnCode = Scrns.Load_col(ReadStr, False)
            If rtnCode < 1 Then
                LayoutAction = LayoutAction.NextRecord
                Exit Sub
            End If
            With Scrns(0)
                ' A screening that is neither Fail nor above "0" marks the student as handled, so
                ' the student's following rows are skipped too.
                If .Result <> "Fail" AndAlso .Screening_Value <= "0" Then
                    prevRecord = ReadInt
                    LayoutAction = LayoutAction.NextRecord
                    Exit Sub
                End If

                ' A value above "0" or a Fail result gives Y; blank, N/A or Pass results and blank
                ' or "0" values give N.
                If (.Screening_Value.Trim.Length > 0 AndAlso .Screening_Value > "0") OrElse (.Result.Trim.Length > 0 AndAlso .Result = "Fail") Then
                    ReadStr = "Y"
                ElseIf .Result.Trim.Length = 0 OrElse .Result = "N/A" OrElse .Result = "Pass" Then
                    ReadStr = "N"
                ElseIf .Screening_Value.Trim.Length = 0 OrElse .Screening_Value = "0" Then
                    ReadStr = "N"
                Else
                    ReadStr = "Y"
                End If
                txt_HasAN.Text = ReadStr

                txt_BP1.Text = .Condition.Trim    'BP1

                If .Referred Then
                    ReadStr = "Y"
                Else
                    ReadStr = "N"
                End If
                txt_Physician.Text = ReadStr
                ReadStr = .Under_Care.Trim
                ' A "Prior Treatment" measure overrides the Under_Care text; otherwise keywords
                ' map to fixed phrases, and Yes/No or text under 10 characters is padded with
                ' trailing spaces.
                If .Screening_Measure = "Prior Treatment" Then
                    wrkStr = "Under care"
                ElseIf ReadStr.Length = 0 Then
                    wrkStr = "No response"
                ElseIf ReadStr.ToLower.Contains("treatment") Then
                    wrkStr = "Seen by H.P."
                ElseIf ReadStr.ToLower.Contains("ref. not exa") Then
                    wrkStr = "No response"
                ElseIf ReadStr.ToLower.Contains("no problem") Then
                    wrkStr = "Seen by H.P."
                Else
                    If ReadStr.ToUpper = "YES" Then
                        ReadStr = "Y     "
                    ElseIf ReadStr.ToUpper = "NO" Then
                        ReadStr = "N     "
                    ElseIf ReadStr.Length < 10 Then
                        ReadStr &= "     "
                    End If
                    wrkStr = ReadStr
                End If
                txt_Treatment.Text = wrkStr  'Treatment

                ReadStr = .ExtraInfo.Trim
                ' ExtraInfo of "X|Y" puts X in the BP2 box and keeps Y as height/weight text; with
                ' no pipe the whole text goes to BP2 and no height/weight text remains.
                rtnCode = ReadStr.IndexOf("|"c)
                If rtnCode > -1 Then
                    wrkStr = (ReadStr & " ").Substring(rtnCode + 1).Trim
                    ReadStr = ReadStr.Substring(0, rtnCode)
                Else
                    wrkStr = ""
                End If
                txt_BP2.Text = ReadStr
            End With

            Dim wtVal As Double = 0
            Dim htVal As Double = 0
            ' Without inline height/weight, the student's Ht/Wt screenings are loaded newest first
            ' and the one GetClosestScreening picks near the Acanthosis date, with a window
            ' argument of 45, is used; -1 means none.
            If wrkStr.Length = 0 Then    'Get ht/wt - intentionally finding closest screening
                ReadStr = "Select * from Screenings (Nolock)"
                ReadStr &= " Where Student_Key = " & ReadInt.ToString
                ReadStr &= " And Screening_Type = 'Ht/Wt'"
                ReadStr &= " Order by Screening_Date desc"

                Scrns.Clear()
                rtnCode = Scrns.Load_col(ReadStr, False)
                If rtnCode > 0 Then
                    rtnCode = Scrns.GetClosestScreening(ReadDate, 45, "Ht/Wt")
                    If rtnCode > -1 Then
                        ReadStr = Scrns(rtnCode).Screening_Value
                        HtWtParse(ReadStr, htVal, wtVal)
                    End If
                End If
            Else
                HtWtParse(wrkStr, htVal, wtVal)
            End If

            ' Values below 1 leave the cell blank; "##0.##" shows 62.5 as "62.5 lbs.".
            If wtVal < 1 Then
                txt_Weight.Text = ""
            Else
                txt_Weight.Text = wtVal.ToString("##0.##") & " lbs."
            End If
            If htVal < 1 Then
                txt_Height.Text = ""
            Else
                txt_Height.Text = htVal.ToString("##0.##") & " in."
            End If

            prevRecord = ReadInt
            ' Printing the section, advancing the layout and moving to the next record together
            ' render this row.
            LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection

        Catch ex As Exception
            ' Errors go to Err_Hndler with the report's cancel flag and this method's name.
            Err_Hndler(ex, ReportData.UserCancelled, "RptAcanthosisAntes:Format")
        End Try
    End Sub
End Class
