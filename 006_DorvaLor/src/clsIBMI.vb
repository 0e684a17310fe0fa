' Defines five BMI report variants over Ht/Wt screenings. Three range reports (all, last, open)
' use RptBMIRange and share one GetSQLStatement pattern: a Screening_Type test is added to the
' stored filter, mode 0 counts distinct students, and mode 1 lists rows with the user's sort
' followed by Screening_Date newest first. The open variant also requires Referred and Completed
' to be 0. The two summary reports, plain and CDC, build a UNION of students who have Ht/Wt
' screenings and students who have none, both limited to a start year after 1980. They differ only
' in layout object, print width, name, title and output page.
Imports GrapeCity.ActiveReports

Imports NAV4_DBAcc

#Region "clsIBMIRange"

Public Class clsIBMIRange
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptBMIRange
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "BMIRange"

        Open_IRpts.Fill_Defaults(Me)

        ' SubReportNo separates the three range variants: 5 here, 25 for the last variant and 15
        ' for the open one. All three use the ReportBMI review type.
        Me.SubReportNo = 5
        Me.Title = "BMI Range Report (All)"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Students")
        Me.Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Yr_Started_K, 1.Gender, 1.Date_of_Birth, 1.School_No, " & _
            "0.Screening_Value, 0.Screening_Date, 0.Referred, 0.Under_Care, 0.Completed"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptBMIRange.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option
        Me.ReviewType = ReviewTypesEnum.ReportBMI

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String, mss As String, ky As String
        Dim MT As String

        ss = RptStuf.SQL_Stmt_Get(Me).Trim
        mss = ""
        ' In this method ky holds the main table's abbreviation, while MT is used below to hold
        ' the reworked sort text.
        ky = Table_Abbr(MainTable)

        If ss.Length > 0 Then
            ss = ss & " And "
        Else
            ss = "Where "
        End If

        ' Both modes get this Ht/Wt filter. With no stored filter, ss becomes Where followed by
        ' the test.
        ss = ss & ky & ".Screening_Type = 'Ht/Wt'"

        Select Case typ
            Case 0
                mss = "Select count(Distinct " & ky & ".Student_Key)"
                mss = mss & " " & sqlClause_From

            Case 1
                ' Mode 1 takes the base class's sqlClause_Select and sqlClause_From without adding
                ' Distinct, unlike the distinct count in mode 0.
                mss = "Select " & sqlClause_Select & " " & sqlClause_From

                ' The user's sort is upper-cased before it is searched. Any terms kept from it
                ' appear in upper case in the final statement.
                MT = sqlClause_OrderBy.ToUpper
                If MT.Length > 0 Then
                    ' Any sort term naming SCREENING_DATE is dropped, so the date appears only
                    ' once, as the final descending key. Example: Order By X.Last_Name,
                    ' X.Screening_Date becomes X.LAST_NAME, X.SCREENING_DATE once ORDER BY is
                    ' removed. Splitting on commas keeps only X.LAST_NAME, and the result is Order
                    ' By X.LAST_NAME, then the main abbreviation with .Screening_Date desc.
                    If MT.Contains(".SCREENING_DATE") Then
                        MT = MT.Replace("ORDER BY", "").Trim
                        Dim itms() As String = MT.Split(",")
                        MT = ""

                        For ii As Integer = 0 To itms.Length - 1
                            ' This per-term test looks for SCREENING_DATE without the leading dot,
                            ' so a date term written with no table prefix is dropped as well.
                            If Not itms(ii).Trim.Contains("SCREENING_DATE") Then
                                If MT.Length > 0 Then MT = MT & ", "
                                MT = MT & itms(ii).Trim
                            End If
                        Next
                    Else
                        MT = MT.Replace("ORDER BY", "").Trim
                    End If

                    ' A separating comma is added only when some user term survives. If every term
                    ' named the date, the sort is just Screening_Date desc.
                    If MT.Length > 0 Then MT = MT & ", "

                    ss = ss & " Order By " & MT & ky & ".Screening_Date desc"
                Else
                    ss = ss & " Order By " & ky & ".Screening_Date desc"
                End If
        End Select

        ss = mss & " " & ss

        Return ss

    End Function

End Class

#End Region

#Region "clsIBMIRangeLast"

Public Class clsIBMIRangeLast
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptBMIRange
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "BMIRangeLast"

        Open_IRpts.Fill_Defaults(Me)

        Me.SubReportNo = 25
        Me.Title = "BMI Range Report (Last)"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Students")
        ' Unlike the all variant, this column list has no School_No.
        Me.Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Yr_Started_K, 1.Gender, 1.Date_of_Birth, " & _
            "0.Screening_Value, 0.Screening_Date, 0.Referred, 0.Under_Care, 0.Completed"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptBMIRangeLast.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option
        Me.ReviewType = ReviewTypesEnum.ReportBMI

    End Sub

    ''' <summary>
    ''' This builds the same SQL as clsIBMIRange.GetSQLStatement step for step. The two classes
    ''' differ only in ReportName, SubReportNo, column list and output page.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String, mss As String, ky As String
        Dim MT As String

        ss = RptStuf.SQL_Stmt_Get(Me).Trim
        mss = ""
        ky = Table_Abbr(MainTable)

        If ss.Length > 0 Then
            ss = ss & " And "
        Else
            ss = "Where "
        End If

        ss = ss & ky & ".Screening_Type = 'Ht/Wt'"

        Select Case typ
            Case 0
                mss = "Select count(Distinct " & ky & ".Student_Key)"
                mss = mss & " " & sqlClause_From

            Case 1
                mss = "Select " & sqlClause_Select & " " & sqlClause_From

                MT = sqlClause_OrderBy.ToUpper
                If MT.Length > 0 Then
                    If MT.Contains(".SCREENING_DATE") Then
                        MT = MT.Replace("ORDER BY", "").Trim
                        Dim itms() As String = MT.Split(",")
                        MT = ""

                        For ii As Integer = 0 To itms.Length - 1
                            If Not itms(ii).Trim.Contains("SCREENING_DATE") Then
                                If MT.Length > 0 Then MT = MT & ", "
                                MT = MT & itms(ii).Trim
                            End If
                        Next
                    Else
                        MT = MT.Replace("ORDER BY", "").Trim
                    End If

                    If MT.Length > 0 Then MT = MT & ", "

                    ss = ss & " Order By " & MT & ky & ".Screening_Date desc"
                Else
                    ss = ss & " Order By " & ky & ".Screening_Date desc"
                End If
        End Select

        ss = mss & " " & ss

        Return ss

    End Function

End Class

#End Region

#Region "clsIBMIRangeOpen"

Public Class clsIBMIRangeOpen
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptBMIRange
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        Me.ActiveReport = Nothing

        Me.ReportName = "BMIRangeOpen"

        Open_IRpts.Fill_Defaults(Me)

        Me.SubReportNo = 15
        Me.Title = "BMI Range Report (Open)"
        Me.RecordDescrip = "# of Students to check"

        Me.KeyName = clsRptList.Get_Next_Key

        Me.TableList.Add("Students")
        Me.Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Yr_Started_K, 1.Gender, 1.Date_of_Birth, " & _
            "0.Screening_Value, 0.Screening_Date, 0.Referred, 0.Under_Care, 0.Completed"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptBMIRangeOpen.htm"

        Me.ReviewFlag = ReviewFlagsEnum.Option
        Me.ReviewType = ReviewTypesEnum.ReportBMI

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim ss As String, mss As String, ky As String
        Dim MT As String

        ss = RptStuf.SQL_Stmt_Get(Me).Trim
        mss = ""
        ky = Table_Abbr(MainTable)

        If ss.Length > 0 Then
            ss = ss & " And "
        Else
            ss = "Where "
        End If

        ss = ss & ky & ".Screening_Type = 'Ht/Wt' And "
        ' Keeping only screenings with Referred = 0 and Completed = 0 is what separates this
        ' variant's SQL from the other two range reports.
        ss = ss & ky & ".Referred = 0 And " & ky & ".Completed = 0"

        Select Case typ
            Case 0
                mss = "Select count(Distinct " & ky & ".Student_Key)"
                mss = mss & " " & sqlClause_From

            Case 1
                mss = "Select " & sqlClause_Select & " " & sqlClause_From

                MT = sqlClause_OrderBy.ToUpper
                If MT.Length > 0 Then
                    If MT.Contains(".SCREENING_DATE") Then
                        MT = MT.Replace("ORDER BY", "").Trim
                        Dim itms() As String = MT.Split(",")
                        MT = ""

                        For ii As Integer = 0 To itms.Length - 1
                            If Not itms(ii).Trim.Contains("SCREENING_DATE") Then
                                If MT.Length > 0 Then MT = MT & ", "
                                MT = MT & itms(ii).Trim
                            End If
                        Next
                    Else
                        MT = MT.Replace("ORDER BY", "").Trim
                    End If

                    If MT.Length > 0 Then MT = MT & ", "

                    ss = ss & " Order By " & MT & ky & ".Screening_Date desc"
                Else
                    ss = ss & " Order By " & ky & ".Screening_Date desc"
                End If
        End Select

        ss = mss & " " & ss

        Return ss

    End Function

End Class

#End Region

#Region "clsIBMISumry"

Public Class clsIBMISumry
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptBMISumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        'The BMI Summary Report.

        Me.ActiveReport = Nothing

        Me.ReportName = "BMISumry"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "BMI Summary"
        Me.RecordDescrip = "Screening Records to check"

        Me.KeyName = clsRptList.Get_Next_Key
        Me.PrintWidth = 10

        Me.TableList.Add("Screenings")
        ' These six columns line up with the six values that open the second UNION half in
        ' GetSQLStatement: Student_Key, Yr_Started_K, Date_of_Birth and Gender, then Null for
        ' Screening_Value and Screening_Date.
        Me.Select_String = "0.Student_Key, 0.Yr_Started_K, 0.Date_of_Birth, 0.Gender, 1.Screening_Value, 1.Screening_Date"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptHearingSumry.htm"

    End Sub

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        ' RptStuf.SplitSQLClause splits the delimited where clause into wh, sw and fl. wh filters
        ' the first UNION half. sw is written just before the Not In test of the second half, and
        ' fl goes inside that test's subquery.
        Dim wh As String = sqlClause_Where_Delim
        Dim ss As String = "", MT As String, ST As String
        Dim sw As String = "", fl As String = ""

        MT = Table_Abbr(MainTable)
        ST = Table_Abbr("Screenings")

        RptStuf.SplitSQLClause(wh, sw, fl, False)

        ' Any | delimiters left in wh are removed before it is used as plain SQL.
        wh = wh.Replace("|", "")
        ' fl is placed in a subquery that reads Screenings with no alias, so the Screenings
        ' abbreviation is stripped from its column references.
        fl = fl.Replace(ST & ".", "")

        If wh.Length > 0 Then
            wh = " " & wh & " And "
        Else
            wh = " Where "
        End If

        Select Case typ
            Case 0
                ' UNION removes duplicate Student_Key rows, and Count(*) over the derived table
                ' tmp counts what remains. A student with several Ht/Wt screenings therefore
                ' counts once.
                ss = "Select Count(*) From ("
                ss = ss & "Select " & MT & ".Student_Key " & sqlClause_From

                ' First half: students with a start year after 1980 who have at least one Ht/Wt
                ' screening passing the filter.
                ss = ss & wh & "(" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980) And "
                ss = ss & ST & ".Screening_Type = 'Ht/Wt'"
                ss = ss & " Union"
                ss = ss & " SELECT " & MT & ".Student_Key " & sqlClause_From

                ' Second half: students with a start year after 1980 and no Ht/Wt screening
                ' passing the fl conditions. They still appear in the summary and in its count.
                ss = ss & " " & sw & MT & ".Student_Key Not In (Select Distinct"
                ss = ss & " Student_Key From Screenings " & fl & " Screening_Type = 'Ht/Wt')"
                ss = ss & " And (" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980)) as tmp"

            Case 1
                ss = "Select " & sqlClause_Select & " " & sqlClause_From

                ss = ss & wh & "(" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980) And "
                ss = ss & ST & ".Screening_Type = 'Ht/Wt'"

                ss = ss & " Union"
                ss = ss & " SELECT " & MT & ".Student_Key, "
                ss = ss & MT & ".Yr_Started_K, " & MT & ".Date_of_Birth, " & MT & ".Gender, Null, Null"
                ' This pads the second half to the column count of sqlClause_Select, taking
                ' Count_Chars as the number of commas in it. With the six columns set in the
                ' constructor there are five commas, so the loop from 6 to 5 adds nothing. An
                ' eight-column select has seven commas, so the loop runs for 6 and 7 and adds two
                ' Nulls.
                For ic As Integer = 6 To Share_Rpts.Count_Chars(sqlClause_Select, ",")
                    ss = ss & ", Null"
                Next
                ss = ss & " " & sqlClause_From & " " & sw

                ss = ss & MT & ".Student_Key Not In (Select Distinct" _
                & " Student_Key From Screenings " & fl & " Screening_Type = 'Ht/Wt')"

                ss = ss & " And (" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980)"
                ' Rows are grouped by start year (newest first), then by student, with each
                ' student's screenings newest first. Students from the second half carry a Null
                ' date.
                ss = ss & " ORDER BY "
                ss = ss & MT & ".Yr_Started_K desc, "
                ss = ss & MT & ".Student_Key, "
                ss = ss & ST & ".Screening_Date desc"
        End Select

        Return ss

    End Function

End Class

#End Region

#Region "clsIBMISumryCDC"

Public Class clsIBMISumryCDC
    Inherits GenericReport

    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptBMISumryCDC
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Sub New()

        'The BMI Summary Report.

        Me.ActiveReport = Nothing

        Me.ReportName = "BMISumryCDC"

        Open_IRpts.Fill_Defaults(Me)

        Me.Title = "BMI Summary (CDC)"
        Me.RecordDescrip = "Screening Records to check"

        Me.KeyName = clsRptList.Get_Next_Key
        ' The print width here is 7, against 10 for the plain summary.
        Me.PrintWidth = 7

        Me.TableList.Add("Screenings")
        Me.Select_String = "0.Student_Key, 0.Yr_Started_K, 0.Date_of_Birth, 0.Gender, 1.Screening_Value, 1.Screening_Date"

        Me.FileName = RptStuf.AppPath_data & "Reports\rptHearingSumryCDC.htm"

    End Sub

    ''' <summary>
    ''' This builds the same SQL as clsIBMISumry.GetSQLStatement: the same split of the delimited
    ''' where clause, the same two UNION halves and the same padding and sort.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim wh As String = sqlClause_Where_Delim
        Dim ss As String = "", MT As String, ST As String
        Dim sw As String = "", fl As String = ""

        MT = Table_Abbr(MainTable)
        ST = Table_Abbr("Screenings")

        RptStuf.SplitSQLClause(wh, sw, fl, False)

        wh = wh.Replace("|", "")
        fl = fl.Replace(ST & ".", "")

        If wh.Length > 0 Then
            wh = " " & wh & " And "
        Else
            wh = " Where "
        End If

        Select Case typ
            Case 0
                ss = "Select Count(*) From ("
                ss = ss & "Select " & MT & ".Student_Key " & sqlClause_From

                'get the students here based on the where statement
                ss = ss & wh & "(" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980) And "
                ss = ss & ST & ".Screening_Type = 'Ht/Wt'"
                ss = ss & " Union"
                ss = ss & " SELECT " & MT & ".Student_Key " & sqlClause_From

                'and get the rest of the students.
                ss = ss & " " & sw & MT & ".Student_Key Not In (Select Distinct"
                ss = ss & " Student_Key From Screenings " & fl & " Screening_Type = 'Ht/Wt')"
                ss = ss & " And (" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980)) as tmp"

            Case 1
                ss = "Select " & sqlClause_Select & " " & sqlClause_From

                'get the students here based on the where statement
                ss = ss & wh & "(" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980) And "
                ss = ss & ST & ".Screening_Type = 'Ht/Wt'"

                'and get the rest of the students.
                ss = ss & " Union"
                ss = ss & " SELECT " & MT & ".Student_Key, "
                ss = ss & MT & ".Yr_Started_K, " & MT & ".Date_of_Birth, " & MT & ".Gender, Null, Null"
                For ic As Integer = 6 To Share_Rpts.Count_Chars(sqlClause_Select, ",")
                    ss = ss & ", Null"
                Next

                ss = ss & " " & sqlClause_From & " " & sw

                ss = ss & MT & ".Student_Key Not In (Select Distinct" _
                    & " Student_Key From Screenings " & fl & " Screening_Type = 'Ht/Wt')"

                ss = ss & " And (" & MT & ".Yr_Started_K Is Not Null And "
                ss = ss & MT & ".Yr_Started_K > 1980)"
                ss = ss & " ORDER BY "
                ss = ss & MT & ".Yr_Started_K desc, "
                ss = ss & MT & ".Student_Key, "
                ss = ss & ST & ".Screening_Date desc"
        End Select

        Return ss

    End Function

End Class

#End Region
