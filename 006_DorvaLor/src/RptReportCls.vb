''' <summary>
''' Defines report definitions for student immunization and impairment-assessment output. Each is a
''' GenericReport subclass set up in its constructor, and they differ mainly in how they filter and
''' order rows. Each constructor sets ReportName, calls Open_IRpts.Fill_Defaults, then assigns
''' title, tables, column list and output path, so those later assignments win over any defaults for
''' the same members. The ActiveReport getter builds the rendering object lazily, often passing
''' NameAddr as its as-of date. GetSQLStatement assembles SQL from the base's sqlClause_* parts and
''' SQL_Stmt_Get(Me); overrides that build their own text return a distinct-student count for typ 0
''' and the row query for typ 1.
''' </summary>
Public Class clsIImmCompStuds
  Inherits GenericReport

  ''' <summary>
  ''' Setting ActiveReport to Nothing goes through the overriding setter, so the first later read of
  ''' ActiveReport builds a fresh rendering object from whatever NameAddr holds at that moment.
  ''' </summary>
  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmCompStuds"
    Open_IRpts.Fill_Defaults(Me)
    Me.SubReportNo = 3
    Me.Title = "Compliant Students"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.allowFlatFileCreation = True
    Me.TableList.Add("Teachers")
    ' The second table's name columns are aliased with a T prefix so they don't collide with the
    ' same-named student columns in one result set.
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Yr_Started_K, 0.Student_ID, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, 0.School_No"
    Me.FileName = AppPath_data & "Reports\rptImmCompStuds.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  ''' <summary>
  ''' Creates the renderer on the first read and caches it in the base. As_of_Date is copied from
  ''' NameAddr only at creation, so a later NameAddr change reaches the renderer only after
  ''' ActiveReport is set back to Nothing. A blank or whitespace NameAddr leaves As_of_Date
  ''' untouched; a non-blank value that CDate can't parse throws InvalidCastException.
  ''' </summary>
  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmNonCompStuds
        If Me.NameAddr.Trim.Length > 0 Then
          RptControl.As_of_Date = CDate(Me.NameAddr)
        End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

  ''' <summary>
  ''' typ 0 defers to the base. typ 1 joins Select, From, the SQL_Stmt_Get filter and an Order By
  ''' that always ends with the main table's Student_Key.
  ''' </summary>
  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = ""
    Select Case typ
      Case 0 : Result = MyBase.GetSQLStatement(typ)
      Case 1
        Dim tmpSortBy As String = sqlClause_OrderBy.Trim
        Dim tblAbbr As String = Table_Abbr(MainTable)
        Result = "Select " & sqlClause_Select & " " & sqlClause_From & " " & SQL_Stmt_Get(Me)
        ' With no user sort, Student_Key alone orders the rows; otherwise it is appended so rows
        ' that tie on the user's columns still come out in a fixed student order.
        If tmpSortBy.Length = 0 Then
          tmpSortBy = "Order By " & tblAbbr & ".Student_Key"
        Else
          tmpSortBy = tmpSortBy & ", " & tblAbbr & ".Student_Key"
        End If
        If tmpSortBy.ToLower.Contains(".immuniz_name") Then
          tblAbbr = Table_Abbr("State_Immunizations")
          ' Patterns that include a comma run before the bare ones so a removed entry leaves no
          ' stray comma. If Immuniz_Name was the only user sort, 'Order By I.Immuniz_Name asc,
          ' S.Student_Key' matches this first pattern and leaves 'Order By  S.Student_Key'. Only
          ' entries written with an explicit asc or desc are matched.
          tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name asc,", "")
          tmpSortBy = tmpSortBy.Replace(", " & tblAbbr & ".Immuniz_Name asc", "")
          tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name asc", "")
          tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name desc,", "")
          tmpSortBy = tmpSortBy.Replace(", " & tblAbbr & ".Immuniz_Name desc", "")
          tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name desc", "")
        End If
        Result = Result & " " & tmpSortBy
    End Select
    Return Result
  End Function
End Class
''' <summary>
''' Lists immunization rows that carry a deferral date, plus rows with a qualifying exemption when
''' NAV4_DBAcc.ImmRex.ConsExmptMos is positive; rendered with rptImmExcepts.
''' </summary>
Public Class clsIImmExceptsDefer
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmExceptsNextDue"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 2
    Me.Title = "Immunization: Next Due"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key

    Me.TableList.Add("Immunizations") : Me.TableList.Add("State_Immunizations") : Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 0.School_No, " & "3.Last_Name as TLast_Name, 3.First_Name as TFirst_Name, 3.Middle_Initial as TMiddle_Initial, " &
            "2.Immuniz_Name, 1.Immuniz_Code, 1.Deferral_Date, 1.Exemption, 1.Exemption_Date"
    Me.FileName = AppPath_data & "Reports\rptImmExceptsNextDue.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  ''' <summary>
  ''' Creates an rptImmExcepts on the first read; no as-of date is passed to it.
  ''' </summary>
  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        MyBase.ActiveReport = New rptImmExcepts
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

  ''' <summary>
  ''' Appends a parenthesized exception filter to the SQL_Stmt_Get text, joining with And when that
  ''' text is non-empty and starting a new Where otherwise. It then puts the Select prefix for typ 0
  ''' or 1 in front of the filter.
  ''' </summary>
  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = SQL_Stmt_Get(Me)
    Dim Ord_Stmt, Tmp_Stmt, tblAbbr As String
    Ord_Stmt = ""
    tblAbbr = Table_Abbr("Immunizations")
    If Result.Length > 0 Then : Result = Result & " And "
    Else : Result = "Where "
    End If

    ' The whole filter sits inside one outer pair of parentheses so the inner OR can't escape and
    ' widen the conditions coming from SQL_Stmt_Get. Rows with a null Deferral_Date, or one on or
    ' before the fixed cutoff literal, fail this branch.
    Result = Result & "(" & tblAbbr & ".Deferral_Date Is Not Null"
    Result = Result & " And " & tblAbbr & ".Deferral_Date > " & NAV4_DBAcc.GenDB.Prep_Fld(#1/1/1980#)
    ' Exemption rows are added only when ConsExmptMos is above zero. Such a row needs an
    ' Exemption_Date after the same cutoff and an Exemption starting with one of the three
    ' prefixes tested through Left. A zero or negative setting leaves deferrals only, and the full
    ' shape is (deferral test OR (exemption date test And (prefix OR prefix OR prefix))).
    If NAV4_DBAcc.ImmRex.ConsExmptMos > 0 Then
      Result = Result & " OR (" & tblAbbr & ".Exemption_Date Is Not Null"
      Result = Result & " And " & tblAbbr & ".Exemption_Date > " & NAV4_DBAcc.GenDB.Prep_Fld(#1/1/1980#)
      Result = Result & " And (Left(" & tblAbbr & ".Exemption, 6) = 'Consci'"
      Result = Result & " OR Left(" & tblAbbr & ".Exemption, 6) = 'Philos'"
      Result = Result & " OR Left(" & tblAbbr & ".Exemption, 5) = 'Relig'))"
    End If
    Result = Result & ")"

    Select Case typ
      ' typ 0 counts distinct main-table students, so a student with several matching
      ' immunizations counts once. For any typ other than 0 or 1, Ord_Stmt stays empty and only
      ' the filter text comes back.
      Case 0 : Ord_Stmt = "Select count(Distinct " & Table_Abbr(MainTable) & ".Student_Key) "
        Ord_Stmt = Ord_Stmt & sqlClause_From
      Case 1 : Ord_Stmt = "Select " & sqlClause_Select & " " & sqlClause_From
        Tmp_Stmt = sqlClause_OrderBy
        tblAbbr = Table_Abbr("State_Immunizations")
        ' Immuniz_Name becomes a secondary sort unless the user already sorts by it, and it is the
        ' only sort when there is none. Example: 'Order By S.Last_Name' becomes 'Order By
        ' S.Last_Name, I.Immuniz_Name'.
        If Tmp_Stmt.Length > 0 Then
          If Not Tmp_Stmt.ToLower.Contains(".immuniz_name") Then
            Tmp_Stmt = Tmp_Stmt & ", " & tblAbbr & ".Immuniz_Name"
          End If
        Else
          Tmp_Stmt = Tmp_Stmt & "Order By " & tblAbbr & ".Immuniz_Name"
        End If
        Result = Result & " " & Tmp_Stmt
    End Select
    Result = Ord_Stmt & " " & Result
    Return Result
  End Function
End Class
''' <summary>
''' Lists immunization rows whose Exemption field holds a value, rendered with rptImmExcepts.
''' </summary>
Public Class clsIImmExceptsExemp
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmExceptsExemp"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 1
    Me.Title = "Immunization Exemptions"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key

    Me.TableList.Add("Immunizations") : Me.TableList.Add("State_Immunizations") : Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 0.School_No, " & "3.Last_Name as TLast_Name, 3.First_Name as TFirst_Name, 3.Middle_Initial as TMiddle_Initial, " &
            "2.Immuniz_Name, 1.Immuniz_Code, 1.Deferral_Date, 1.Exemption, 1.Exemption_Date"
    Me.FileName = AppPath_data & "Reports\rptImmExceptsExemp.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        MyBase.ActiveReport = New rptImmExcepts
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

  ''' <summary>
  ''' Keeps rows whose Exemption is neither null nor a single space, appended with And or as a new
  ''' Where, as in clsIImmExceptsDefer.
  ''' </summary>
  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = SQL_Stmt_Get(Me)
    Dim Ord_Stmt, tblAbbr As String
    Ord_Stmt = ""
    tblAbbr = Table_Abbr("Immunizations")
    If Result.Length > 0 Then : Result = Result & " And "
    Else : Result = "Where "
    End If

    Result = Result & tblAbbr & ".Exemption Is Not Null And "
    Result = Result & tblAbbr & ".Exemption <> ' '"

    Select Case typ
      ' typ 0 counts distinct main-table students and, unlike typ 1, adds no sort.
      Case 0 : Ord_Stmt = "Select count(Distinct " & Table_Abbr(MainTable) & ".Student_Key) "
        Ord_Stmt = Ord_Stmt & sqlClause_From
      ' The same sqlClause_OrderBy goes to DistinctWithSort and, unchanged, after the filter, so
      ' the two stay in step. Standard SQL requires Order By items to appear in the select list
      ' when Select Distinct is used.
      Case 1 : Ord_Stmt = Ord_Stmt & "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
        Ord_Stmt = Ord_Stmt & " " & sqlClause_From
        Result = Result & " " & sqlClause_OrderBy
    End Select
    Result = Ord_Stmt & " " & Result
    Return Result
  End Function
End Class
''' <summary>
''' Lists students who are not excluded by a count of their Immunizations rows with Immuniz_Code
''' 1020; rendered with rptImmNonCompStuds, using NameAddr as the as-of date.
''' </summary>
Public Class clsIImmHPV
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        ReportName = "ImmHPV"
        Open_IRpts.Fill_Defaults(Me)

        Me.SubReportNo = 6
        Me.Title = "HPV Recommended"
        Me.RecordDescrip = "# of Records to check"
        Me.KeyName = clsRptList.Get_Next_Key
        Me.allowFlatFileCreation = True
        Me.TableList.Add("Teachers")
        Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
                "0.Yr_Started_K, 0.Student_ID, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, " &
                 "0.School_No"
        Me.FileName = AppPath_data & "Reports\rptImmHPV.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -31
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                Dim RptControl As New rptImmNonCompStuds
                If Me.NameAddr.Trim.Length > 0 Then
                    RptControl.As_of_Date = CDate(Me.NameAddr)
                End If
                MyBase.ActiveReport = RptControl
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim Result As String = SQL_Stmt_Get(Me)
        Dim Ord_Stmt, Tmp_Stmt, tblAbbr As String
        Ord_Stmt = ""
        tblAbbr = Table_Abbr("Immunizations")
        If Result.Length > 0 Then : Result = Result & " And "
        Else : Result = "Where "
        End If

        ' The subquery names Immunizations directly, so it doesn't depend on the outer query's
        ' abbreviations, and it returns each student with more than three rows of code 1020.
        ' Example: a student with four such rows is left out of the report, while one with three
        ' rows stays in.
        Tmp_Stmt = "Select Student_Key From Immunizations"
        Tmp_Stmt = Tmp_Stmt & " Where Immuniz_Code = 1020"
        Tmp_Stmt = Tmp_Stmt & " Group By Student_Key"
        Tmp_Stmt = Tmp_Stmt & " Having COUNT(Student_Key) > 3"
        Result = Result & Table_Abbr(MainTable) & ".Student_Key Not IN(" & Tmp_Stmt & ")"
        Select Case typ
            Case 0 : Ord_Stmt = "Select count(Distinct " & Table_Abbr(MainTable) & ".Student_Key) "
                Ord_Stmt = Ord_Stmt & sqlClause_From
            Case 1 : Ord_Stmt = Ord_Stmt & "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                Ord_Stmt = Ord_Stmt & " " & sqlClause_From
                Result = Result & " " & sqlClause_OrderBy
        End Select
        Result = Ord_Stmt & " " & Result
        Return Result
    End Function
End Class
''' <summary>
''' Lists students who have no Immunizations row coded 1021 to 1023 given within five years before
''' the as-of date; rendered with rptImmNonCompStuds.
''' </summary>
Public Class clsIImmMCV4
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmMCV4"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 7
    Me.Title = "Meningococcal for College (list)"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.allowFlatFileCreation = True
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Yr_Started_K, 0.Student_ID, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, " &
            "0.School_No"
    Me.FileName = AppPath_data & "Reports\rptImmMCV4.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmNonCompStuds
        If Me.NameAddr.Trim.Length > 0 Then : RptControl.As_of_Date = CDate(Me.NameAddr) : End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

    ''' <summary>
    ''' NameAddr is read here as the as-of date, the same source the ActiveReport getter hands to
    ''' the renderer.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim Result As String = SQL_Stmt_Get(Me)
        Dim Ord_Stmt, Tmp_Stmt, tblAbbr As String
        Dim dt1 As Date
        Ord_Stmt = ""
        tblAbbr = Table_Abbr("Immunizations")
        If Result.Length > 0 Then : Result = Result & " And "
        Else : Result = "Where "
        End If
        ' A blank NameAddr falls back to today's date; a non-blank value must parse with CDate or
        ' the call throws.
        If Me.NameAddr.Trim.Length > 0 Then : dt1 = CDate(Me.NameAddr)
        Else : dt1 = Date.Today
        End If
        ' Between is inclusive, so codes 1021, 1022 and 1023 all count, and a dose given exactly
        ' five years before the as-of date still counts. Example: with an as-of date five years
        ' and one day after a student's only such dose, the cutoff falls one day after the dose,
        ' so the dose is missed and the student is listed.
        Tmp_Stmt = "Select Distinct Student_Key From Immunizations"
        Tmp_Stmt = Tmp_Stmt & " Where Immuniz_Code Between 1021 And 1023"
        Tmp_Stmt = Tmp_Stmt & " And Immunized_On >= " & NAV4_DBAcc.GenDB.Prep_Fld(dt1.AddYears(-5))
        ' Not IN keeps only students absent from the subquery, so a single recent dose is enough
        ' to drop a student.
        Result = Result & Table_Abbr(MainTable) & ".Student_Key Not IN(" & Tmp_Stmt & ")"
        Select Case typ
            Case 0 : Ord_Stmt = "Select count(Distinct " & Table_Abbr(MainTable) & ".Student_Key) "
                Ord_Stmt = Ord_Stmt & sqlClause_From
            Case 1 : Ord_Stmt = Ord_Stmt & "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                Ord_Stmt = Ord_Stmt & " " & sqlClause_From
                Result = Result & " " & sqlClause_OrderBy
        End Select
        Result = Ord_Stmt & " " & Result
        Return Result
    End Function
End Class
''' <summary>
''' Applies the same recent-dose exclusion as clsIImmMCV4 but renders through rptFormLetterFillin,
''' the only report in this file that uses that renderer.
''' </summary>
Public Class clsIImmMCV4Notc
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmMCV4Notc"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 3
    Me.Title = "Meningococcal for College (notices)"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.allowFlatFileCreation = True
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
            "0.Yr_Started_K, 0.Student_ID, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, " &
             "0.School_No"
    Me.FileName = AppPath_data & "Reports\rptImmMCV4Notc.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  ''' <summary>
  ''' Builds the form-letter renderer and passes NameAddr as its as-of date when one is given.
  ''' </summary>
  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptFormLetterFillin
        If Me.NameAddr.Trim.Length > 0 Then
          RptControl.As_of_Date = CDate(Me.NameAddr)
        End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

    ''' <summary>
    ''' Builds the same query text as clsIImmMCV4.GetSQLStatement. A change to the code range or the
    ''' five-year window in one class leaves the other as it was.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim Result As String = SQL_Stmt_Get(Me)
        Dim Ord_Stmt, Tmp_Stmt, tblAbbr As String
        Dim dt1 As Date
        Ord_Stmt = ""
        tblAbbr = Table_Abbr("Immunizations")
        If Result.Length > 0 Then : Result = Result & " And "
        Else : Result = "Where "
        End If
        If Me.NameAddr.Trim.Length > 0 Then : dt1 = CDate(Me.NameAddr)
        Else : dt1 = Date.Today
        End If
        Tmp_Stmt = "Select Distinct Student_Key From Immunizations"
        Tmp_Stmt = Tmp_Stmt & " Where Immuniz_Code Between 1021 And 1023"
        Tmp_Stmt = Tmp_Stmt & " And Immunized_On >= " & NAV4_DBAcc.GenDB.Prep_Fld(dt1.AddYears(-5))
        Result = Result & Table_Abbr(MainTable) & ".Student_Key Not IN(" & Tmp_Stmt & ")"
        Select Case typ
            Case 0 : Ord_Stmt = "Select count(Distinct " & Table_Abbr(MainTable) & ".Student_Key) "
                Ord_Stmt = Ord_Stmt & sqlClause_From
            Case 1 : Ord_Stmt = Ord_Stmt & "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                Ord_Stmt = Ord_Stmt & " " & sqlClause_From
                Result = Result & " " & sqlClause_OrderBy
        End Select
        Result = Ord_Stmt & " " & Result
        Return Result
    End Function
End Class
''' <summary>
''' Lists students with their teacher names, rendered with rptImmNonCompStuds; SubReportNo isn't
''' assigned in this constructor.
''' </summary>
Public Class clsIImmNonCompStuds
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmNonCompStuds"
    Open_IRpts.Fill_Defaults(Me)

    Me.Title = "Non-Compliant Students (list)"
    Me.RecordDescrip = "# of Records to check"
    Me.allowFlatFileCreation = True
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Yr_Started_K, 0.Student_ID," &
            " 0.School_No, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
    Me.FileName = AppPath_data & "Reports\rptImmNonCompStuds.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmNonCompStuds
        If Me.NameAddr.Trim.Length > 0 Then : RptControl.As_of_Date = CDate(Me.NameAddr) : End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property


    ''' <summary>
    ''' typ 0 defers to the base. typ 1 wraps the SQL_Stmt_Get text between Select/From and a sort
    ''' that ends with the main table's Student_Key.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim Result As String = ""
        Select Case typ
            Case 0 : Result = MyBase.GetSQLStatement(typ)
            Case 1
                Dim sqlStmt As String = ""
                Dim tmpSortBy As String, tblAbbr As String
                tblAbbr = Table_Abbr(MainTable)
                Result = SQL_Stmt_Get(Me)
                sqlStmt = "Select " & sqlClause_Select & " " & sqlClause_From
                tmpSortBy = sqlClause_OrderBy.Trim
                ' Unlike clsIImmCompStuds, Immuniz_Name entries are stripped only when a user sort
                ' exists, and the result is trimmed afterward.
                If tmpSortBy.Length = 0 Then : tmpSortBy = "Order By " & tblAbbr & ".Student_Key"
                Else : tmpSortBy = tmpSortBy & ", " & tblAbbr & ".Student_Key"
                    If tmpSortBy.ToLower.Contains(".immuniz_name") Then
                        tblAbbr = Table_Abbr("State_Immunizations")
                        tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name asc,", "")
                        tmpSortBy = tmpSortBy.Replace(", " & tblAbbr & ".Immuniz_Name asc", "")
                        tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name asc", "")
                        tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name desc,", "")
                        tmpSortBy = tmpSortBy.Replace(", " & tblAbbr & ".Immuniz_Name desc", "")
                        tmpSortBy = tmpSortBy.Replace(tblAbbr & ".Immuniz_Name desc", "")
                        tmpSortBy = tmpSortBy.Trim
                        ' When the SQL_Stmt_Get text ends with 'Order By', the stripped user sort
                        ' is discarded and replaced by a plain Student_Key sort.
                        If Result.EndsWith("Order By") Then
                            tmpSortBy = "Order By " & Table_Abbr(MainTable) & ".Student_Key"
                        End If
                    End If
                End If
                ' The SQL_Stmt_Get text is placed between the From clause and the sort as it is;
                ' no Where keyword is added here.
                Result = sqlStmt & " " & Result & " " & tmpSortBy
        End Select
        Return Result
    End Function
End Class
''' <summary>
''' Feeds rptImmNonCompSumry and adds Schools to the tables so rows can be ordered by school name;
''' no teacher columns are selected, and ReviewFlag and ReviewType aren't set in this constructor.
''' </summary>
Public Class clsIImmNonCompSumry
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmNonCompSumry"
    Open_IRpts.Fill_Defaults(Me)

    Me.Title = "Non-Compliant Summary"
    Me.RecordDescrip = "# of Records to check"
    Me.allowFlatFileCreation = True
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Schools")
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Yr_Started_K, 0.School_No, 0.Student_ID"
    Me.FileName = AppPath_data & "Reports\rptImmNonCompSumry.htm"
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmNonCompSumry
        If Me.NameAddr.Trim.Length > 0 Then
          RptControl.As_of_Date = CDate(Me.NameAddr)
        End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = ""

    Select Case typ
      Case 0 : Result = MyBase.GetSQLStatement(typ)
      Case 1
        ' Uses Select_String directly rather than sqlClause_Select, and sqlClause_Where rather
        ' than SQL_Stmt_Get. The user's sort is ignored in favor of school name then Student_Key,
        ' which keeps each school's students together in a fixed order.
        Result = "Select " & Select_String & " " & sqlClause_From & " " & sqlClause_Where
        Result = Result & " Order By " & Table_Abbr("Schools") & ".School_Name, " & Table_Abbr(MainTable) & ".Student_Key"
    End Select

    Return Result
  End Function
End Class
''' <summary>
''' Selects notice number, date, immunization text and additional text from the main table,
''' alongside student fields from the 1-prefixed table and teacher names aliased with a T prefix
''' from the 2-prefixed one.
''' </summary>
Public Class clsIImmNotice
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmNotice"
    Open_IRpts.Fill_Defaults(Me)

    Me.Title = "Non-Compliant Students (notices)"
    Me.RecordDescrip = "# of Students"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Students")
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Notice_No, 0.Notice_Date, 0.Immunizations, " &
                     "0.Additional_Text, " &
                     "1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID, 1.Yr_Started_K, 1.Date_of_Birth, " &
                     "2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial"
    Me.FileName = AppPath_data & "Reports\rptImmNotice.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        MyBase.ActiveReport = New rptImmNotice
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

  ''' <summary>
  ''' Both cases defer to GenericReport; typ 1 uses its two-argument overload with False.
  ''' </summary>
  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = ""
    Select Case typ
      Case 0 : Result = MyBase.GetSQLStatement(typ)
      Case 1
        Result = MyBase.GetSQLStatement(typ, False)
    End Select
    Return Result
  End Function
End Class
''' <summary>
''' Selects the same student and teacher columns as clsIImmNonCompStuds, but returns distinct rows
''' ordered with the Students table's Student_Key as the tie-breaker.
''' </summary>
Public Class clsIImmNoticeMulti
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmNoticeMulti"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 5
    Me.Title = "Non-Compliant Students (notices)"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Yr_Started_K, 0.Student_ID," &
                     " 0.School_No, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
    Me.FileName = AppPath_data & "Reports\rptImmNoticeMulti.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmNonCompStuds
        If Me.NameAddr.Trim.Length > 0 Then : RptControl.As_of_Date = CDate(Me.NameAddr) : End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property


  Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
    Dim Result As String = ""
    Select Case typ
      Case 0 : Result = MyBase.GetSQLStatement(typ)
      Case 1
        Dim sqlStmt As String = ""
        Dim tmpSortBy As String
        Dim tblAbbr As String = Table_Abbr(MainTable)
        ' The completed sort, tie-breaker included, is handed to DistinctWithSort, so the select
        ' list and Order By are built from the same text. Example: 'Order By X.Last_Name' becomes
        ' 'Order By X.Last_Name, P.Student_Key', with P as the Students abbreviation.
        Result = SQL_Stmt_Get(Me)
        tmpSortBy = sqlClause_OrderBy
        If tmpSortBy.Length = 0 Then
          tmpSortBy = "Order By " & Table_Abbr("Students") & ".Student_Key"
        Else
          tmpSortBy = tmpSortBy & ", " & Table_Abbr("Students") & ".Student_Key"
        End If
        sqlStmt = "Select Distinct " & DistinctWithSort(sqlClause_Select, tmpSortBy)
        Result = sqlStmt & " " & sqlClause_From & " " & Result & " " & tmpSortBy
    End Select
    Return Result
  End Function
End Class
''' <summary>
''' Label output selecting only Student_Key, Student_ID and Date_of_Birth; no tables are added and
''' GetSQLStatement isn't overridden, so the base builds the query.
''' </summary>
Public Class clsIImmsLabel
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmsLabel"
    Open_IRpts.Fill_Defaults(Me)

    Me.Title = "Immunization Labels"
    Me.RecordDescrip = "# of Students"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.PrintWidth = 0.0
    Me.Select_String = "0.Student_Key, 0.Student_ID, 0.Date_of_Birth"
    Me.FileName = AppPath_data & "Reports\rptImmsLabels.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        MyBase.ActiveReport = New rptImmsLabel
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

End Class
''' <summary>
''' Renders through rptImmNonCompStuds without passing an as-of date, and leaves its SQL to
''' GenericReport.
''' </summary>
Public Class clsIImmsLast
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "ImmsLast"
    Open_IRpts.Fill_Defaults(Me)

    Me.SubReportNo = 10
    Me.Title = "Last Dose Received"
    Me.RecordDescrip = "# of Records to check"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Date_of_Birth, 0.Last_Name, 0.Student_ID, 0.First_Name, 0.Middle_Initial, 0.Yr_Started_K, 0.Gender," &
                     " 0.School_No, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
    Me.FileName = AppPath_data & "Reports\rptImmsLast.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        MyBase.ActiveReport = New rptImmNonCompStuds
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property


End Class
''' <summary>
''' Lists students with teacher names through rptImmunz, which receives NameAddr as its as-of date;
''' the query comes from the base.
''' </summary>
Public Class clsIImmunz
  Inherits GenericReport

  Public Sub New()
    Me.ActiveReport = Nothing
    ReportName = "Immunz"
    Open_IRpts.Fill_Defaults(Me)

    Me.Title = "All Immunization Records"
    Me.RecordDescrip = "# of Students"
    Me.KeyName = clsRptList.Get_Next_Key
    Me.TableList.Add("Teachers")
    Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.School_No, 0.Student_ID, 0.Date_of_Birth, 0.Gender," &
                     " 0.Yr_Started_K, 0.Enrolled, 1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
    Me.FileName = AppPath_data & "Reports\rptImmunz.htm"

    Me.ReviewFlag = 1
    Me.ReviewType = -31
  End Sub

  Public Overrides Property ActiveReport As NABaseRpt
    Get
      If MyBase.ActiveReport Is Nothing Then
        Dim RptControl As New rptImmunz
        If Me.NameAddr.Trim.Length > 0 Then : RptControl.As_of_Date = CDate(Me.NameAddr) : End If
        MyBase.ActiveReport = RptControl
      End If
      Return MyBase.ActiveReport
    End Get
    Set(value As NABaseRpt)
      MyBase.ActiveReport = value
    End Set
  End Property

End Class
''' <summary>
''' Selects impairment-assessment visits with student details; SubReportNo and ReviewType are both 0
''' here.
''' </summary>
Public Class clsIImpAssess
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        ReportName = "ImpAssess"
        Open_IRpts.Fill_Defaults(Me)

        Me.SubReportNo = 0
        Me.Title = "Impairment Assessment"
        Me.RecordDescrip = "# of Records to check"
        Me.KeyName = clsRptList.Get_Next_Key
        Me.TableList.Add("Students")
        Me.TableList.Add("Visit_ImpAssess")
        Me.Select_String = "0.Student_Key, 0.Visit_No, 0.Revision_No, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID," &
                       "1.Yr_Started_K, 1.Gender, 1.Date_of_Birth"
        Me.FileName = AppPath_data & "Reports\rptImpAssess.htm"
        Me.ReviewFlag = 1
        Me.ReviewType = 0
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New rptImpAssess
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Joins Visit_Log to Visit_ImpAssess on both Student_Key and Visit_No inside the Where clause,
    ''' so each visit matches only its own assessment rows. Matching on Student_Key alone would pair
    ''' every visit of a student with every assessment of that student.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim Result As String = SQL_Stmt_Get(Me)
        Dim Ord_Stmt, Tmp_Stmt, tmpSortBy As String
        Dim tblAbbr, tblAbbr1 As String
        Ord_Stmt = ""
        tblAbbr = Table_Abbr("Visit_Log")
        tblAbbr1 = Table_Abbr("Visit_ImpAssess")
        If Result.Length > 0 Then : Result = Result & " And "
        Else : Result = "Where "
        End If

        Result = Result & tblAbbr & ".Student_Key = " & tblAbbr1 & ".Student_Key And "
        Result = Result & tblAbbr & ".Visit_No = " & tblAbbr1 & ".Visit_No "

        ' typ 0 counts distinct students in Visit_Log, not visits. sqlClause_From is added after
        ' the Select prefix for every typ, so for other typ values the text starts with the From
        ' clause.
        Select Case typ
            Case 0 : Ord_Stmt = "Select count(Distinct " & tblAbbr & ".Student_Key)"
            Case 1
                ' A user sort is appended after the join conditions and also passed to
                ' DistinctWithSort; with none, an empty string goes to both.
                tmpSortBy = sqlClause_OrderBy
                If tmpSortBy.Length > 0 Then : Tmp_Stmt = " " & tmpSortBy
                Else : Tmp_Stmt = ""
                End If
                Result = Result & Tmp_Stmt
                Ord_Stmt = "Select Distinct " & DistinctWithSort(Select_String, Tmp_Stmt)
        End Select

        Result = Ord_Stmt & " " & sqlClause_From & " " & Result
        Return Result
    End Function
End Class
