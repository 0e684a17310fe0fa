' Option Compare Text makes the string comparisons in this file case-insensitive, such as the
' delimiter test in Text. MedDose holds one medication dose row and keeps its fields within set
' forms: text is trimmed and cut to length, and dates use 1/1/1900 to mean no date. It serializes
' to delimited text, builds the SET/WHERE part of an update, reads reader columns by position, and
' queries the visit tables for past administrations. MedDoses is a GenericDBTable collection of
' these rows that loads them by student, medication and medication number, and deletes them the
' same way. It writes each row's SlideScale as a sub-table, and ranks, counts and sorts doses.
' _DB_VersionNo decides whether Route is written, and a dbtyp of -1 means NA_Globals.DBType is
' used.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class MedDose
    Implements IdbTable

    ''' <summary>
    ''' Unset keys start at -1, so a new MedDose fails MedDoses.RecordIsValid (Student_Key &gt; 0,
    ''' Med_Key &gt;= 0) until its keys are assigned.
    ''' </summary>
    Dim lclStudent_Key As Integer = -1
    Dim lclMed_Key As Short = -1
    Dim lclMed_No As Integer = 0
    Dim lclDoseTime_No As Short = 0
    Dim lclSeq_No As Short = 0
    Dim lclDose_No As Integer = 0
    Dim lclDosage As String = ""
    ''' <summary>
    ''' A value of -1 means no time of day. TimeSort gives the real clock key only to values from 1
    ''' to 2400.
    ''' </summary>
    Dim lclTime_Of_Day As Short = -1
    Dim lclFrequency As String = ""
    ''' <summary>
    ''' The 1/1/1900 start and end dates mean no date. Status and TimeSort treat any date before
    ''' 1/3/1900 as empty.
    ''' </summary>
    Dim lclStartDate As Date = #1/1/1900#
    Dim lclEndDate As Date = #1/1/1900#
    Dim lclRoute As String = ""
    Dim lclIsNew As Boolean = True
    ''' <summary>
    ''' This is filled by GetSubData and deep-copied by MedDoses.Copy. DB_Update_SubTables acts only
    ''' when its Modified flag is set.
    ''' </summary>
    Public SlideScale As New SlidingScales

    ''' <summary>
    ''' Stored trimmed and cut to 24 characters, so a 30-character dosage keeps its first 24.
    ''' DosageCount and Get_Index compare it without regard to case.
    ''' </summary>
    Public Property Dosage As String
        Get
            Return lclDosage
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclDosage = ""
            Else
                value = value.Trim
                If value.Length > 24 Then
                    value = value.Substring(0, 24)
                End If
                lclDosage = value
            End If
        End Set
    End Property

    Public Property Dose_No As Integer
        Get
            Return lclDose_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclDose_No = -1
            Else
                lclDose_No = value
            End If
        End Set
    End Property

    Public Property DoseTime_No As Short
        Get
            Return lclDoseTime_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclDoseTime_No = 0
            Else
                lclDoseTime_No = value
            End If
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return lclEndDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclEndDate = #1/1/1900#
            Else
                lclEndDate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Trimmed and cut to 16 characters. TimeSort looks for "PRN" anywhere in this text.
    ''' </summary>
    Public Property Frequency As String
        Get
            Return lclFrequency
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclFrequency = ""
            Else
                value = value.Trim
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclFrequency = value
            End If
        End Set
    End Property

    Public Property IsNew As Boolean
        Get
            Return lclIsNew
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclIsNew = False
            Else
                lclIsNew = value
            End If
        End Set
    End Property

    Public Property Med_Key As Short
        Get
            Return lclMed_Key
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclMed_Key = -1
            Else
                lclMed_Key = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative values are stored as 0, so -5 becomes 0. Together with the default of 0, this keeps
    ''' the Med_No &gt;= 0 test in RecordIsValid true.
    ''' </summary>
    Public Property Med_No As Integer
        Get
            Return lclMed_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclMed_No = 0
            Else
                If value < 0 Then
                    lclMed_No = 0
                Else
                    lclMed_No = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Trimmed and cut to 24 characters. It is written by Text and BuildUpdateStatement only when
    ''' _DB_VersionNo is at least 44000.
    ''' </summary>
    Public Property Route As String
        Get
            Return lclRoute
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclRoute = ""
            Else
                value = value.Trim
                If value.Length > 24 Then
                    value = value.Substring(0, 24)
                End If
                lclRoute = value
            End If
        End Set
    End Property

    Public Property Seq_No As Short
        Get
            Return lclSeq_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclSeq_No = 0
            Else
                lclSeq_No = value
            End If
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return lclStartDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclStartDate = #1/1/1900#
            Else
                lclStartDate = value
            End If
        End Set
    End Property

    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter writes the fields in a fixed order: the five keys, then Dose_No, Dosage,
    ''' Time_Of_Day, Frequency and the two dates, and Route when the version allows it. A comma
    ''' delimiter gets a trailing space. The setter must get the same order back.
    ''' </summary>
    Public Property Text(delim As String) As String
        Get
            Dim result As New StringBuilder
            Dim dl As String
            If delim = "," Then
                dl = delim & " "
            Else
                dl = delim
            End If
            result.Append(Prep_Fld(Student_Key))
            result.Append(dl & Prep_Fld(Med_Key))
            result.Append(dl & Prep_Fld(Med_No))
            result.Append(dl & Prep_Fld(DoseTime_No))
            result.Append(dl & Prep_Fld(Seq_No))
            result.Append(dl & Prep_Fld(Dose_No))
            result.Append(dl & Prep_Fld(Dosage))
            result.Append(dl & Prep_Fld(Time_Of_Day))
            result.Append(dl & Prep_Fld(Frequency))
            result.Append(dl & Prep_Fld(StartDate))
            result.Append(dl & Prep_Fld(EndDate))
            ' Below version 44000 the line has 11 fields; from 44000 on it has 12.
            If _DB_VersionNo >= 44000 Then
                result.Append(dl & Prep_Fld(Route))
            End If
            Return result.ToString
        End Get
        Set(Value As String)
            Dim flds() As String
            ' Splits on the first character of delim only.
            flds = Value.Split(Convert.ToChar(delim))
            ' An upper bound of 10 means 11 fields and 11 means 12 fields. Any other field count
            ' leaves every property unchanged, with no error.
            If flds.GetUpperBound(0) = 10 OrElse flds.GetUpperBound(0) = 11 Then
                Student_Key = UnPrep_FldI(flds(0))
                Med_Key = UnPrep_FldS(flds(1))
                Med_No = UnPrep_FldI(flds(2))
                DoseTime_No = UnPrep_FldS(flds(3))
                Seq_No = UnPrep_FldS(flds(4))
                Dose_No = UnPrep_FldI(flds(5))
                Dosage = UnPrep_FldC(flds(6))
                Time_Of_Day = UnPrep_FldS(flds(7))
                Frequency = UnPrep_FldC(flds(8))
                StartDate = UnPrep_FldD(flds(9))
                EndDate = UnPrep_FldD(flds(10))
                ' An 11-field line clears Route, so a line written without Route cannot keep an
                ' older Route value.
                If flds.GetUpperBound(0) > 10 Then
                    Route = UnPrep_FldC(flds(11))
                Else
                    Route = ""
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a number. TimeSort pads values from 1 to 2400 to four digits, so 830 becomes
    ''' "0830".
    ''' </summary>
    Public Property Time_Of_Day As Short
        Get
            Return lclTime_Of_Day
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclTime_Of_Day = -1
            Else
                lclTime_Of_Day = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text begins at SET, so the UPDATE keyword and table name come from the caller. The five
    ''' key columns appear only in the WHERE clause and are never changed. Changing a key property
    ''' on a loaded record makes the statement match a different row.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim result As New StringBuilder
        result.Append(" SET Dose_No = " & Prep_Fld(Dose_No))
        result.Append(", Dosage = " & Prep_Fld(Dosage))
        result.Append(", Time_Of_Day = " & Prep_Fld(Time_Of_Day))
        result.Append(", Frequency = " & Prep_Fld(Frequency))
        result.Append(", StartDate = " & Prep_Fld(StartDate))
        result.Append(", EndDate = " & Prep_Fld(EndDate))
        If _DB_VersionNo >= 44000 Then
            result.Append(", Route = " & Prep_Fld(Route))
        End If
        result.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        result.Append(" AND Med_Key = " & Prep_Fld(Med_Key))
        result.Append(" AND Med_No = " & Prep_Fld(Med_No))
        result.Append(" AND DoseTime_No = " & Prep_Fld(DoseTime_No))
        result.Append(" AND Seq_No = " & Prep_Fld(Seq_No))
        Return result.ToString
    End Function

    ''' <summary>
    ''' Packs the keys into one number. For example, Med_No 3, DoseTime_No 2 and Seq_No 5 give 30000
    ''' + 200 + 5 = 30205. Two different key sets give different numbers only while DoseTime_No and
    ''' Seq_No stay below 100.
    ''' </summary>
    Public Function Calc_Dose_No() As Integer
        Return (100 * 100 * Med_No) + (100 * DoseTime_No) + Seq_No
    End Function

    ''' <summary>
    ''' Columns are read by position, 0 to 10 and then 11, so the SELECT column order must match
    ''' this order. When the reader has no twelfth column, Route keeps whatever value it had before.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = CatchNullI(dr, 0)
        Med_Key = CatchNullS(dr, 1)
        Med_No = CatchNullI(dr, 2)
        DoseTime_No = CatchNullS(dr, 3)
        Seq_No = CatchNullS(dr, 4)
        Dose_No = CatchNullI(dr, 5)
        Dosage = CatchNullC(dr, 6)
        Time_Of_Day = CatchNullS(dr, 7)
        Frequency = CatchNullC(dr, 8)
        StartDate = CatchNullD(dr, 9)
        EndDate = CatchNullD(dr, 10)
        If dr.FieldCount > 11 Then
            Route = CatchNullC(dr, 11)
        End If
    End Sub

    ''' <summary>
    ''' Both output dates are reset to 1/1/1900 first. The query takes the earliest and latest
    ''' Visit_Date over the highest-revision visits where this student and Med_Key had Med_Time &gt;
    ''' 0, matching Visit_Meds.Med_No against this row's Dose_No. The result is True only when the
    ''' earliest date is after 1/1/1900.
    ''' </summary>
    Public Function GetAdminedRange(ByRef fromDate As Date, ByRef toDate As Date) As Boolean
        Dim retVal As Boolean = False
        Dim SQLstr As String
        Dim dr As SqlDataReader = Nothing

        fromDate = #1/1/1900#
        toDate = #1/1/1900#
        SQLstr = "Select Min(l.Visit_Date), Max(l.Visit_Date) From vwHighest_Revno As hr (Nolock) "
        SQLstr &= " Left Join Visit_Log as l (Nolock)"
        SQLstr &= " On l.Student_Key = hr.Stud_Key And l.Visit_No = hr.Vst_No And l.Revision_No = hr.Rev_No"
        SQLstr &= " Left Join Visit_Meds as m (Nolock)"
        SQLstr &= " On m.Student_Key = hr.Stud_Key And m.Visit_No = hr.Vst_No And m.Revision_No = hr.Rev_No"
        SQLstr &= " Where m.Student_Key = " & Student_Key.ToString
        SQLstr &= " And m.Med_Key = " & Med_Key.ToString
        SQLstr &= " And m.Med_No = " & Dose_No.ToString
        SQLstr &= " And Med_Time > 0"
        dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLstr)
        ' The aggregate query gives one row, so the loop reads only the first row. 1/1/1900 is
        ' passed as the fallback when a date is null, which is the case when no visit matches.
        If dr.HasRows Then
            While dr.Read
                fromDate = CatchNullD(dr, 0, #1/1/1900#)
                toDate = CatchNullD(dr, 1, #1/1/1900#)
                retVal = (fromDate > #1/1/1900#)
                Exit While
            End While
        End If
        dr.Close()
        Return retVal
    End Function

    ''' <summary>
    ''' Sliding scales are looked up by a combined reference number. For example, DoseTime_No 2 and
    ''' Seq_No 5 give 205.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData
        SlideScale.Get_Scales(Student_Key, Med_Key, Med_No, (100 * DoseTime_No) + Seq_No, dbTyp)
    End Sub

    ''' <summary>
    ''' Passing 1/1/1900 and -1 fails the date test in the other overload, so it checks for any
    ''' administration ever made.
    ''' </summary>
    Public Function hasBeenAdmined() As Boolean
        Return hasBeenAdmined(#1/1/1900#, -1)
    End Function

    ''' <summary>
    ''' When onDay is after 1/1/1980 and vstNo is 0 or more, it looks only at administrations on
    ''' that visit date in other visits. Otherwise it looks for any administration at all. Both
    ''' forms accept a Visit_Meds.Med_No equal to either Dose_No or Med_No, and any non-empty scalar
    ''' result counts as administered.
    ''' </summary>
    Public Function hasBeenAdmined(onDay As Date, vstNo As Integer) As Boolean
        Dim chkStr As String
        If onDay > #1/1/1980# AndAlso vstNo > -1 Then
            chkStr = "Select vm.Student_Key From Visit_Meds as vm (Nolock)"
            chkStr &= " Left Join Visit_Log as vl (Nolock)"
            chkStr &= " On vm.Visit_No = vl.Visit_No"
            chkStr &= " And vm.Revision_No = vl.Revision_No"
            chkStr &= " And vm.Student_Key = vl.Student_Key"
            chkStr &= " Where vm.Student_Key = " & Student_Key.ToString
            chkStr &= " And vm.Med_Key = " & Med_Key.ToString
            chkStr &= " And (vm.Med_No = " & Dose_No.ToString & " OR"
            chkStr &= " vm.Med_No = " & Med_No.ToString & ")"
            ' Leaves out the given visit, so that visit's own entries do not count as an earlier
            ' administration.
            chkStr &= " And vm.Visit_No <> " & vstNo
            chkStr &= " And vm.Med_Time > 0"
            chkStr &= " And vl.Visit_Date = " & Prep_Fld(onDay)
        Else
            chkStr = "Select Student_Key From Visit_Meds (Nolock)"
            chkStr &= " Where Student_Key = " & Student_Key.ToString
            chkStr &= " And Med_Key = " & Med_Key.ToString
            chkStr &= " And (Med_No = " & Dose_No.ToString & " OR"
            chkStr &= " Med_No = " & Med_No.ToString & ")"
            chkStr &= " And Med_Time > 0"
        End If
        chkStr = DB_Access.ScalarResult(NA_Globals.DBType, chkStr)
        Return chkStr.Length > 0
    End Function

    ''' <summary>
    ''' Returns 2 when the dose is active today, 1 when it is not active but the end date is empty
    ''' or on or after EndingNearDate, and 0 otherwise. A dose starting in the future with no end
    ''' date returns 1. The Static value is computed on the first call to this method for each
    ''' instance and then reused.
    ''' </summary>
    Public Function Status() As Integer
        Static EndingNearDate As Date = SharedFns.Get_RecentStartDate()
        Dim sts As Integer = 0

        ' The 1/3/1900 limit treats the 1/1/1900 no-date value as an open end date.
        If StartDate <= Date.Today AndAlso (EndDate < #1/3/1900# OrElse EndDate >= Date.Today) Then
            sts = 2
        ElseIf EndDate < #1/3/1900# OrElse EndDate >= EndingNearDate Then
            sts = 1
        Else
            sts = 0
        End If

        Return sts
    End Function

    ''' <summary>
    ''' The active test is the same, measured against asOfDate. Status 1 instead requires a start
    ''' date on or after Get_RecentStartDate for asOfDate plus one year, and an end date that is
    ''' empty or before that same date.
    ''' </summary>
    Public Function Status(asOfDate As Date) As Integer
        Dim sts As Integer = 0

        If StartDate <= asOfDate AndAlso (EndDate < #1/3/1900# OrElse EndDate >= asOfDate) Then
            sts = 2
        ElseIf StartDate >= SharedFns.Get_RecentStartDate(asOfDate.AddYears(1)) AndAlso (EndDate < #1/3/1900# OrElse EndDate < SharedFns.Get_RecentStartDate(asOfDate.AddYears(1))) Then
            sts = 1
        Else
            sts = 0
        End If

        Return sts
    End Function
End Class

''' <summary>
''' A collection of MedDose rows. NeedKey is False and both AssureKeyIsSet overloads return -1
''' without changing the record, so records keep the key fields they already carry.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MedDoses
    Inherits GenericDBTable(Of MedDose)

    ''' <summary>
    ''' Set by the error handler to decide whether a caught exception is thrown again.
    ''' </summary>
    Dim rethrow As Boolean
    Dim lclClsName As String
    Dim lclTableName As String
    Dim lclObjType As String
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    Dim lclIgnoreInvalidRecs As Boolean

    Public Sub New()
        ' InitLocalVars never assigns Mirror, so lclMirror stays False.
        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "MedDoses"
        TableName = "MedDoses"
        ObjType = "MedDose"
        DfltSortOrder = "Student_Key, Med_Key, Med_No, Dosage, Seq_No"
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

    Public Overrides Function AssureKeyIsSet(ByRef rec As MedDose) As Integer
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As MedDose, nextKy As Integer) As Integer
        Return -1
    End Function

    ''' <summary>
    ''' With an empty collection and a Ky above 0, the statement deletes the student's rows with
    ''' Med_Key -999. With an empty collection and a Ky of 0 or less, it returns an empty string.
    ''' Otherwise it deletes the first record's medication rows except the listed DoseTime_No/Seq_No
    ''' pairs. For pairs (1,1) and (2,1), the clause is Not of the two pair tests joined by OR.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(Ky As Integer) As String
        Dim result As New StringBuilder
        If Count() = 0 Then
            If Ky > 0 Then
                result.Append("Delete From " & lclTableName)
                result.Append(" Where Student_Key = " & Ky.ToString)
                result.Append(" And Med_Key = " & Prep_Fld(-999))
            End If
        Else
            result.Append("Delete From " & lclTableName)
            ' Only the first record's Student_Key, Med_Key and Med_No limit the delete. Records
            ' from other medications only add pairs to the kept list.
            result.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            result.Append(" And Med_Key = " & Prep_Fld(Me(0).Med_Key))
            result.Append(" And Med_No = " & Prep_Fld(Me(0).Med_No))
            result.Append(" And Not (")
            For rec As Integer = 0 To Me.Count - 1
                If rec > 0 Then
                    result.Append(" OR ")
                End If
                With Me(rec)
                    result.Append("(DoseTime_No = " & Prep_Fld(.DoseTime_No))
                    result.Append(" And Seq_No = " & Prep_Fld(.Seq_No) & ")")
                End With
            Next
            result.Append(")")
        End If
        Return result.ToString
    End Function

    ''' <summary>
    ''' Copies field by field and gives the copy a new SlidingScales filled with copied scales.
    ''' Changes to the copy's scale list do not affect the source's list.
    ''' </summary>
    Public Shared Function Copy(ByRef md As MedDose) As MedDose
        Dim retMeds As New MedDose
        retMeds.Student_Key = md.Student_Key
        retMeds.Med_Key = md.Med_Key
        retMeds.Med_No = md.Med_No
        retMeds.DoseTime_No = md.DoseTime_No
        retMeds.Seq_No = md.Seq_No
        retMeds.Dose_No = md.Dose_No
        retMeds.Dosage = md.Dosage
        retMeds.Time_Of_Day = md.Time_Of_Day
        retMeds.Frequency = md.Frequency
        retMeds.StartDate = md.StartDate
        retMeds.EndDate = md.EndDate
        retMeds.Route = md.Route
        retMeds.IsNew = md.IsNew
        retMeds.SlideScale = New SlidingScales
        For scl As Integer = 0 To md.SlideScale.Count - 1
            retMeds.SlideScale.Add(SlidingScales.Copy(md.SlideScale(scl)))
        Next
        Return retMeds
    End Function

    ''' <summary>
    ''' Member code in this class calls this Count, which returns the base count.
    ''' </summary>
    Public Shadows Function Count() As Integer
        Return MyBase.Count
    End Function

    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As MedDose)
        If rec.SlideScale.Count > 0 Then
            rec.SlideScale.DB_Add(dbtyp)
        End If
    End Sub

    Public Shadows Sub DB_Delete(dbtyp As Short, student_ky As Integer)
        DB_Delete(dbtyp, student_ky, -1, -1)
    End Sub

    Public Shadows Sub DB_Delete(dbtyp As Short, student_ky As Integer, Med_Key As Integer)
        DB_Delete(dbtyp, student_ky, Med_Key, -1)
    End Sub

    ''' <summary>
    ''' Med_Key narrows the delete only when it is above 0, and Med_No is used only inside that
    ''' case. For example, student 12 with Med_Key 0 and Med_No 3 deletes every row for student 12.
    ''' Errors go to the handler, and the exception is thrown again only when the handler returns
    ''' True.
    ''' </summary>
    Public Shadows Sub DB_Delete(dbtyp As Short, student_ky As Integer, Med_Key As Integer, Med_No As Integer)
        Dim ChkStr As String
        Dim dbtyped As Short
        Dim rc As Integer = 0
        Try
            If dbtyp = -1 Then
                dbtyped = NA_Globals.DBType
            Else
                dbtyped = dbtyp
            End If
            ChkStr = "DELETE FROM " & lclTableName
            ChkStr &= " WHERE Student_Key = " & student_ky.ToString()
            If Med_Key > 0 Then
                ChkStr &= " AND Med_Key = " & Med_Key.ToString
                If Med_No > -1 Then
                    ChkStr &= " AND Med_No = " & Med_No.ToString
                End If
            End If
            DB_Access.Run_SQL_Cmd(dbtyped, ChkStr, rc)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DB_Delete,
                                                        235154, "Error deleting records from database.", ex,
                                                        "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the scales were changed. An empty scale list becomes a delete for this
    ''' dose's medication scales. A non-empty list is passed to SlidingScales.DB_Update with the
    ''' dbtyp as given.
    ''' </summary>
    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As MedDose)
        Dim StuKy As Integer = rec.Student_Key

        If rec.SlideScale.Modified Then
            If rec.SlideScale.Count = 0 Then
                Dim rc As Integer = 0
                Dim rowsAffctd As Long = 0
                Dim delStr As String

                delStr = rec.SlideScale.BuildDeleteStatement(rec.Student_Key)
                ' Replaces every "-999" in the built text with this record's Med_Key. The added
                ' filters then narrow the delete to Medication scales for this Med_No and Seq_No.
                delStr = delStr.Replace("-999", Prep_Fld(rec.Med_Key))
                delStr &= " And Scale_Type = " & Prep_Fld("Medication")
                delStr &= " And Ref_No = " & Prep_Fld(rec.Med_No)
                delStr &= " And Ref_Seq_No = " & Prep_Fld(rec.Seq_No)

                If dbtyp = -1 Then
                    dbtyp = NA_Globals.DBType
                End If
                Call DB_Access.Run_SQL_Cmd(dbtyp, delStr, rc, rowsAffctd, 0)
            Else
                rec.SlideScale.DB_Update(dbtyp, StuKy)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts distinct dosage texts after upper-casing. For example, "5 mg", "5 MG" and "10 mg"
    ''' give 2. With zero or one item, the count is returned directly.
    ''' </summary>
    Public Shadows ReadOnly Property DosageCount As Integer
        Get
            Dim CurrDose As String
            Dim doseList As New List(Of String)
            Dim dsCnt As Integer = 0
            If Count() <= 1 Then
                dsCnt = Count()
            Else
                For itm As Integer = 0 To Count() - 1
                    CurrDose = Me(itm).Dosage.ToUpper

                    If Not doseList.Contains(CurrDose) Then
                        doseList.Add(CurrDose)
                        dsCnt += 1
                    End If
                Next
            End If
            Return dsCnt
        End Get
    End Property

    Public Function Get_Doses(student_ky As Integer) As Integer
        Return Get_Doses(student_ky, 0, -1, -1)
    End Function

    Public Function Get_Doses(student_ky As Integer, Med_Key As Short) As Integer
        Return Get_Doses(student_ky, Med_Key, -1, -1)
    End Function

    Public Function Get_Doses(student_ky As Integer, Med_Key As Short, Med_No As Integer) As Integer
        Return Get_Doses(student_ky, Med_Key, Med_No, -1)
    End Function

    ''' <summary>
    ''' Clears the collection before loading, so earlier rows never mix with the new result. The
    ''' filters narrow the same way as DB_Delete: Get_Doses(12, 4) uses "Student_Key = 12 AND
    ''' Med_Key = 4". The return value is Load_col's result.
    ''' </summary>
    Public Function Get_Doses(student_ky As Integer, Med_Key As Short, Med_No As Integer, dbtyp As Short) As Integer
        Clear()
        If dbtyp = -1 Then
            dbtyp = NA_Globals.DBType
        End If
        Dim QryCriteria As String = "Student_Key = " & student_ky.ToString
        If Med_Key > 0 Then
            QryCriteria &= " AND Med_Key = " & Med_Key.ToString
            If Med_No > -1 Then
                QryCriteria &= " AND Med_No = " & Med_No.ToString
            End If
        End If

        Return Load_col(QryCriteria, dbtyp)
    End Function

    Public Function Get_Index(dos As String) As Integer
        Return Get_Index(dos, -1)
    End Function

    ''' <summary>
    ''' Returns the first index whose dosage matches without regard to case. When tim is 0 or more,
    ''' Time_Of_Day must match as well. Returns -1 when nothing matches.
    ''' </summary>
    Public Function Get_Index(dos As String, tim As Short) As Integer
        Dim ndx As Integer = -1
        Dim useTime As Boolean = (tim > -1)

        For itm As Integer = 0 To Me.Count - 1
            If String.Compare(dos, Me(itm).Dosage, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                If useTime Then
                    If tim = Me(itm).Time_Of_Day Then
                        ndx = itm
                        Exit For
                    End If
                Else
                    ndx = itm
                    Exit For
                End If
            End If
        Next
        Return ndx
    End Function

    ''' <summary>
    ''' Ignores Seq_No, so it returns the first sequence found for that medication and dose time.
    ''' </summary>
    Public Function Get_Index(medKey As Integer, DTNo As Short) As Integer
        Dim ndx As Integer = -1

        For itm As Integer = 0 To Count() - 1
            If medKey = Me(itm).Med_Key AndAlso DTNo = Me(itm).DoseTime_No Then
                ndx = itm
                Exit For
            End If
        Next
        Return ndx
    End Function

    Public Function Get_Index(medKey As Integer, DTNo As Short, seqNo As Short) As Integer
        Dim ndx As Integer = -1

        For itm As Integer = 0 To Count() - 1
            If medKey = Me(itm).Med_Key AndAlso DTNo = Me(itm).DoseTime_No AndAlso seqNo = Me(itm).Seq_No Then
                ndx = itm
                Exit For
            End If
        Next
        Return ndx
    End Function

    ''' <summary>
    ''' Matches the stored Dose_No, not a value from Calc_Dose_No.
    ''' </summary>
    Public Function Get_Index(dosNo As Integer) As Integer
        Dim ndx As Integer = -1

        For itm As Integer = 0 To Count() - 1
            If dosNo = Me(itm).Dose_No Then
                ndx = itm
                Exit For
            End If
        Next
        Return ndx
    End Function

    ''' <summary>
    ''' A negative strng scans every row. The result is 0 when no row matches, so the result plus 1
    ''' is 1 for a medication with no doses.
    ''' </summary>
    Public Function GetHighestDT_No(strng As Integer) As Integer
        Dim idx As Integer
        Dim onAll As Boolean = (strng < 0)
        Dim hv As Integer = 0
        Dim cv As Integer

        For idx = 0 To Count() - 1
            If onAll OrElse Me(idx).Med_No = strng Then
                cv = Me(idx).DoseTime_No
                If cv > hv Then
                    hv = cv
                End If
            End If
        Next
        Return hv
    End Function

    Public Function GetHighestSeq_No(medNo As Integer) As Integer
        Dim idx As Integer
        Dim onAll As Boolean = (medNo < 0)
        Dim hv As Integer = 0
        Dim cv As Integer

        For idx = 0 To Count() - 1
            If onAll OrElse Me(idx).Med_No = medNo Then
                cv = Me(idx).Seq_No
                If cv > hv Then
                    hv = cv
                End If
            End If
        Next
        Return hv
    End Function

    ''' <summary>
    ''' Like the single-argument overload, but only rows with DoseTime_No equal to dtNo count.
    ''' </summary>
    Public Function GetHighestSeq_No(medNo As Integer, dtNo As Short) As Integer
        Dim idx As Integer
        Dim onAll As Boolean = (medNo < 0)
        Dim hv As Integer = 0
        Dim cv As Integer

        For idx = 0 To Count() - 1
            If onAll OrElse Me(idx).Med_No = medNo Then
                If Me(idx).DoseTime_No = dtNo Then
                    cv = Me(idx).Seq_No
                    If cv > hv Then
                        hv = cv
                    End If
                End If
            End If
        Next
        Return hv
    End Function

    ''' <summary>
    ''' Because of the Med_No setter, the Med_No test here holds for every record.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As MedDose) As Boolean
        With rec
            Return (.Student_Key > 0 AndAlso .Med_Key >= 0 AndAlso .Med_No >= 0)
        End With
    End Function

    ''' <summary>
    ''' Returns the highest item status and stops early at 2. An empty collection returns 2. For
    ''' item statuses 0, 1 and 0, the result is 1.
    ''' </summary>
    Public Function Status() As Integer
        Dim highStatus As Integer = -1

        For ndx As Integer = 0 To Count() - 1
            If highStatus < Me(ndx).Status() Then
                highStatus = Me(ndx).Status()
                If highStatus = 2 Then
                    Exit For
                End If
            End If
        Next

        If highStatus = -1 Then
            highStatus = 2
        End If
        Return highStatus
    End Function

    ''' <summary>
    ''' Same ranking as Status(), using each item's Status(asOfDate).
    ''' </summary>
    Public Function Status(asOfDate As Date) As Integer
        Dim highStatus As Integer = -1
        Dim itmStatus As Integer

        For ndx As Integer = 0 To Count() - 1
            itmStatus = Me(ndx).Status(asOfDate)
            If highStatus < itmStatus Then
                highStatus = itmStatus
                If highStatus = 2 Then
                    Exit For
                End If
            End If
        Next

        If highStatus = -1 Then
            highStatus = 2
        End If
        Return highStatus
    End Function

    ''' <summary>
    ''' Builds a sort key for each row: a class digit, then the start date as yyMMdd or 999999, then
    ''' four time characters. Rows are then reordered by that key. The class digit is 2 for a blank
    ''' or zero dosage, 1 for PRN frequencies and 0 for all others.
    ''' </summary>
    Public Sub TimeSort()
        Dim srtChars As String
        Dim arrCount As Integer = Me.Count - 1

        ' A collection with fewer than two items is left as it is.
        If arrCount >= 1 Then
            Dim arrStrs(arrCount) As String
            Dim arrInts(arrCount) As Integer

            For itm As Integer = 0 To Me.Count - 1
                With Me(itm)
                    ' The added space makes a bare "0" match. "0 mg" is class 2, but "0.5 mg" does
                    ' not start with "0 ", so it is not.
                    If .Dosage.Trim.Length = 0 OrElse (.Dosage.TrimStart() & " ").StartsWith("0 ") Then
                        srtChars = "2"
                    ElseIf .Frequency.ToUpper.Contains("PRN") Then
                        srtChars = "1"
                    Else
                        srtChars = "0"
                    End If
                    If .StartDate > #1/3/1900# Then
                        srtChars &= .StartDate.ToString("yyMMdd")
                    Else
                        srtChars &= "999999"
                    End If
                    ' Times outside 1 to 2400 are formatted with the literal 9999 pattern instead
                    ' of their own padded value.
                    If .Time_Of_Day > 2400 OrElse .Time_Of_Day < 1 Then
                        srtChars &= .Time_Of_Day.ToString("9999")
                    Else
                        srtChars &= .Time_Of_Day.ToString("0000")
                    End If
                End With
                arrStrs(itm) = srtChars
            Next

            ' The code then reads arrInts as the original indexes in key order.
            SharedFns.Sort_strs(arrStrs, arrInts)

            ' The same record objects are moved into a temporary list and then back, so the
            ' records are not copied.
            Dim tmpCol As New MedDoses
            Dim rec As MedDose
            For itm As Integer = 0 To Me.Count - 1
                rec = Me(arrInts(itm))
                tmpCol.Add(rec)
            Next

            Me.Clear()
            Me.AddRange(tmpCol)
        End If
    End Sub

    ''' <summary>
    ''' No action is taken when the connection drops.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As MedDose)
    End Sub
End Class
