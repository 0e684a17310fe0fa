' Holds the impairment-assessment records loaded for one student and builds the SQL that removes
' them. The constructor calls InitLocalVars to fill the private class-name, table-name and
' sort-order fields, and BuildDeleteStatement, DB_Delete and the error text then read those
' fields. Get_ImpAssessments empties the collection and reloads it through the base Load_col with
' a Student_Key, Visit_No and Revision_No filter. Get_Index then finds a loaded record by that
' same three-part key. Key assignment is switched off, and RecordIsValid decides which loaded rows
' count as valid.
Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)>
Partial Public Class Visit_ImpAsses
    Inherits GenericDBTable(Of Visit_ImpAss)

    ''' <summary>
    ''' Backing flag for Modified; the class only sets it in the constructor and otherwise leaves it
    ''' to callers through the property.
    ''' </summary>
    Private changed As Boolean
    ''' <summary>
    ''' Holds the Boolean returned by the last HandleError call in DB_Delete; when it is True the
    ''' caught exception is raised again.
    ''' </summary>
    Private rethrow As Boolean
    ''' <summary>
    ''' Filled by InitLocalVars and used as the prefix of the error location passed to HandleError,
    ''' as in "Visit_ImpAsses:DB_Delete".
    ''' </summary>
    Private lclClsName As String
    ''' <summary>
    ''' Table name pasted literally into the DELETE text built by BuildDeleteStatement and
    ''' DB_Delete.
    ''' </summary>
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    Sub New()
        MyBase.New()
        ' The private fields are passed ByRef, so the override writes the names, sort order and
        ' flags straight into them; this must happen before any method builds SQL from
        ' lclTableName.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
        ' so we can control it
        rethrow = False
        changed = False
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
       ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)

        ClsName = "Visit_ImpAsses"
        TableName = "Visit_ImpAssess"
        ObjType = "Visit_ImpAss"
        ' Within each student, the newest visit and revision come first: visit 3 revision 2, then
        ' visit 3 revision 1, then visit 2.
        DfltSortOrder = "Student_Key, Visit_no desc, Revision_No desc"
        NeedKey = False   ' Do NOT assign ID number when adding records since our key is an IDENTITY val
        IgnoreInvalidRecs = True ' Do not treat invalid, or load error, records as a failure.

    End Sub

    ''' <summary>
    ''' Both overloads leave rec untouched and return -1 in place of a key number.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_ImpAss) As Integer
        Return -1

    End Function
    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_ImpAss, nextKy As Integer) As Integer
        Return -1 ' Do NOT assign ID number when adding records since our key is an IDENTITY val

    End Function

    ''' <summary>
    ''' Generates a CSV of SQL Delete statements given a group of records w/ same student_key and a sequence of VN/RN's
    ''' </summary>
    ''' <param name="Ky">not relevant for this DB</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        ' Not appropriate for this class, since there is no identity in Collection
        Dim sql As New StringBuilder
        ' An empty collection yields an empty string rather than a DELETE with an empty OR list.
        If Me.Count = 0 Then Return sql.ToString

        sql.Append(("Delete From " & lclTableName))
        ' Student_Key is taken from the first record only, so the collection is expected to hold a
        ' single student's records; the other records contribute only their Visit_No and
        ' Revision_No.
        sql.Append((" Where Student_Key = " & MyBase.Item(0).Student_Key.ToString))
        sql.Append(" And (")
        ' Example: two records for student 12 with pairs (1,0) and (2,1) give text shaped like
        ' Delete From Visit_ImpAssess Where Student_Key = 12 And ((Visit_No = 1 And Revision_No =
        ' 0) OR (Visit_No = 2 And Revision_No = 1)), with each number as Prep_Fld formats it.
        For lp As Integer = 0 To Count() - 1
            If lp > 0 Then sql.Append(" OR ")
            ' Each record adds one bracketed visit/revision pair, so only the exact pairs held are
            ' matched, not every revision of a visit.
            sql.Append(("(Visit_No = " & GenDB.Prep_Fld(MyBase.Item(lp).Visit_No)))
            sql.Append((" And Revision_No = " & GenDB.Prep_Fld(MyBase.Item(lp).Revision_No) & ")"))
        Next ' lp 
        sql.Append(")")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Overwrites each listed field of an existing to_item in place with from_item's values; the
    ''' table's own identity key is not among them, so to_item keeps the key it already had.
    ''' </summary>
    Public Shared Sub Copy(ByRef from_item As Visit_ImpAss,
                           ByRef to_item As Visit_ImpAss)

        With to_item
            ' don't think I want the key copied.
            .Student_Key = from_item.Student_Key
            .Revision_No = from_item.Revision_No
            .Visit_No = from_item.Visit_No
            .AtRisk_Gen = from_item.AtRisk_Gen
            .AtRisk_Eye = from_item.AtRisk_Eye
            .AtRisk_Attn = from_item.AtRisk_Attn
            .AtRisk_Clnc = from_item.AtRisk_Clnc
            .AtRisk_Imp = from_item.AtRisk_Imp
            .MedStable = from_item.MedStable
            .ReferReason = from_item.ReferReason
            .ReferBy = from_item.ReferBy
            .Witnesses = from_item.Witnesses
            .AdminPresent = from_item.AdminPresent
            .AssessLocation = from_item.AssessLocation
            .Unable2Assess = from_item.Unable2Assess
            .Came2School = from_item.Came2School
            .AnswersID = from_item.AnswersID
            .MedCondition = from_item.MedCondition
            .MedConditionDenies = from_item.MedConditionDenies
            .Medications = from_item.Medications
            .MedicationsDenies = from_item.MedicationsDenies
            .MedicationTime = from_item.MedicationTime
            .LastMeal = from_item.LastMeal
            .LastMealTime = from_item.LastMealTime
            .LastSleptTime = from_item.LastSleptTime
            .LastSleptDur = from_item.LastSleptDur
            .MentEmoStatus = from_item.MentEmoStatus
            .SpeechAssess = from_item.SpeechAssess
            .BreathAssess = from_item.BreathAssess
            .PulseInitial = from_item.PulseInitial
            .GeneralNotes = from_item.GeneralNotes
            .Eye_ContactsGlasses = from_item.Eye_ContactsGlasses
            .Eye_EqualTracking = from_item.Eye_EqualTracking
            .Eye_EqualPupilSize = from_item.Eye_EqualPupilSize
            .Eye_RestingNystagmus = from_item.Eye_RestingNystagmus
            .Eye_Conjunctiva = from_item.Eye_Conjunctiva
            .Eye_GeneralObs = from_item.Eye_GeneralObs
            .Eye_OtherNotes = from_item.Eye_OtherNotes
            .Nyst_SmoothPursuit = from_item.Nyst_SmoothPursuit
            .Nyst_MaxDeviation = from_item.Nyst_MaxDeviation
            .Nyst_OnsetOf = from_item.Nyst_OnsetOf
            .Nyst_Vertical = from_item.Nyst_Vertical
            .Nyst_Convergence = from_item.Nyst_Convergence
            .EyePS_RoomLight_L = from_item.EyePS_RoomLight_L
            .EyePS_RoomLight_R = from_item.EyePS_RoomLight_R
            .EyePS_Darkness_L = from_item.EyePS_Darkness_L
            .EyePS_Darkness_R = from_item.EyePS_Darkness_R
            .EyePS_DirectLight_L = from_item.EyePS_DirectLight_L
            .EyePS_DirectLight_R = from_item.EyePS_DirectLight_R
            .EyePS_Reaction2Light = from_item.EyePS_Reaction2Light
            .EyePS_ReboundDilation = from_item.EyePS_ReboundDilation
            .Romberg_EyelidTremors = from_item.Romberg_EyelidTremors
            .Romberg_BodyTremors = from_item.Romberg_BodyTremors
            .Romberg_SwaySide2Side = from_item.Romberg_SwaySide2Side
            .Romberg_SwayFront2Back = from_item.Romberg_SwayFront2Back
            .Romberg_SwayCircular = from_item.Romberg_SwayCircular
            .Romberg_Estimated30Secs = from_item.Romberg_Estimated30Secs
            .LegStand_SwayNo = from_item.LegStand_SwayNo
            .LegStand_UseArmsNo = from_item.LegStand_UseArmsNo
            .LegStand_HopsNo = from_item.LegStand_HopsNo
            .LegStand_FootDownNo = from_item.LegStand_FootDownNo
            .Clinical_TongueLip = from_item.Clinical_TongueLip
            .Clinical_Nasal = from_item.Clinical_Nasal
            .Clinical_Notes = from_item.Clinical_Notes
            .Romberg_SwaySide2Side_Dist = from_item.Romberg_SwaySide2Side_Dist
            .Romberg_SwayFront2Back_Dist = from_item.Romberg_SwayFront2Back_Dist
            .Romberg_SwayCircular_Dist = from_item.Romberg_SwayCircular_Dist
            .PulseFinal = from_item.PulseFinal
            .Respirations = from_item.Respirations
            .BP_Systolic = from_item.BP_Systolic
            .BP_Diastolic = from_item.BP_Diastolic
            .Temperature = from_item.Temperature
        End With
    End Sub

    ''' <summary>
    ''' Function form of the base Count, which the loops here call as Count().
    ''' </summary>
    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' For ODBC compatibility only
    ''' </summary>
    ''' <param name="dbtyp"></param>
    ''' <param name="student_ky"></param>
    ''' <remarks></remarks>
    Public Overloads Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer)
        ' Zero visit and revision numbers make the statement match all of the student's rows.
        DB_Delete(dbtyp, student_ky, 0, 0)
    End Sub
    Public Overloads Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short)
        DB_Delete(dbtyp, student_ky, num, 0)
    End Sub
    ''' <summary>
    ''' num narrows the delete only when it is positive, and rev_no is added only inside that case:
    ''' (-1, 7, 3, 0) uses the global DBType and removes every revision of visit 3 for student 7.
    ''' </summary>
    Public Overloads Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short)
        Dim rc As Integer
        Dim sQry As String
        rc = 0

        Try
            If dbtyp = -1 Then dbtyp = NA_Globals.DBType

            sQry = ("DELETE FROM " & lclTableName)
            sQry = sQry & (" WHERE Student_Key = " & student_ky.ToString)
            If num > 0 Then
                sQry = sQry & (" AND Visit_No = " & num.ToString)
                If rev_no > 0 Then sQry = sQry & (" AND Revision_No = " & rev_no.ToString)
            End If
            Call DB_Access.Run_SQL_Cmd(dbtyp, sQry, rc)
        Catch ex As Exception
            ' With ErrThrow passed in, the Boolean that HandleError returns decides whether the
            ' bare Throw below re-raises the original exception with its stack.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ErrThrow,
                                                        235119, ("Error deleting records from database."), ex, ("No remedy is available."), (lclClsName & ":DB_Delete"))
            If rethrow Then Throw
        End Try
    End Sub

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_ImpAss)
        ' no subtables to handle
    End Sub
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_ImpAss)
        ' no subtables to handle
    End Sub

    ''' <summary>
    ''' Linear scan that returns the position of the first record matching all three key parts, or
    ''' -1 when none matches; duplicates after the first are not reported.
    ''' </summary>
    Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
        Dim ndx As Integer
        Dim res As Integer = -1

        For ndx = 0 To (Count() - 1)
            With MyBase.Item(ndx)
                If .Student_Key = student_ky AndAlso
                   .Visit_No = num AndAlso .Revision_No = rev_no Then
                    res = ndx
                    Exit For
                End If
            End With
        Next ' ndx
        Return res
    End Function

    Public Overloads Function Get_ImpAssessments(ByVal student_ky As Integer) As Integer
        Return Get_ImpAssessments(student_ky, 0, 0, -1)
    End Function

    Public Overloads Function Get_ImpAssessments(ByVal student_ky As Integer, ByVal num As Short) As Integer
        Return Get_ImpAssessments(student_ky, num, 0, -1)
    End Function

    Public Overloads Function Get_ImpAssessments(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
        Return Get_ImpAssessments(student_ky, num, rev_no, -1)
    End Function

    Public Overloads Function Get_ImpAssessments(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short,
                                ByVal dbtyp As Short) As Integer
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType

        ' The collection is emptied before loading, so records from an earlier call do not mix
        ' with the new ones, even when the load returns nothing.
        Clear()
        Dim SelKey As String
        SelKey = ("Student_Key = " & student_ky.ToString)
        ' This narrows the filter the same way DB_Delete does: student 7, visit 0, revision 4
        ' gives just Student_Key = 7, because the revision is only added under a positive visit
        ' number.
        If num > 0 Then
            SelKey = SelKey & (" AND Visit_No = " & num.ToString)
            If rev_no > 0 Then SelKey = SelKey & (" AND Revision_No = " & rev_no.ToString)
        End If
        ' TableName is pointed at the assessment table only for the Load_col call and then set
        ' back to the saved value.
        Dim Keep As String = TableName
        TableName = "Visit_ImpAssess"
        Get_ImpAssessments = Me.Load_col(SelKey, dbtyp)
        TableName = Keep

    End Function

    Public Property Modified() As Boolean
        Get
            Return changed
        End Get
        Set(ByVal value As Boolean)
            changed = value
        End Set
    End Property

    Public Overrides Function RecordIsValid(ByRef rec As Visit_ImpAss) As Boolean

        ' Student_Key and Visit_No must be positive, while Revision_No may be zero: (12, 1, 0)
        ' passes and (12, 0, 0) fails.
        Return rec.Student_Key > 0 AndAlso rec.Visit_No > 0 AndAlso rec.Revision_No > -1

    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Visit_ImpAss)
    End Sub

End Class
