Option Compare Text
Option Explicit On 
Option Strict On
Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' One review action logged on a visit. The update WHERE identifies a row by Student_Key,
''' Visit_No, Date_Time and Review_Action.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Review
    Implements NAV4_DBAcc.IdbTable

    ' ================================================================================================================
    '
    ' Defines the Visit_Review object that contains all of the Appointment Review elements
    '
    ' ================================================================================================================
    '  Modification History:
    '
    '  Date      Reason
    '  09/02/11  Change Date_Time to not force null to date
    ' ================================================================================================================

    Private lclStudent_Key As Integer = -1  ' Pointer to Primary Student table.
    Private lclVisit_No As Short = -1   ' PrimaryKey, Integer Field
    ''' <summary>
    ''' Date_Time defaults to the moment of construction, and it is part of the row's identity.
    ''' </summary>
    Private lclDate_Time As DateTime = DateTime.Now
    Private lclReview_Action As String = ""
    Private lclNurseInitials As String = ""
    Private lclForWhom As String = ""
    Private lclReason As String = ""
    Private lclSchool_No As Short = -1

    '
    ' ==============================================================================================================
    '   properties 
    ' ==============================================================================================================
    '
    Public Property Date_Time() As DateTime
        Get
            Date_Time = lclDate_Time
        End Get
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                ' get used when field is null ... 
                ' This causes a problem setting proper record identifiers.
                ' so, just set it to Now -- but it really is a problem using a Primary Key called a NULL...
                lclDate_Time = DateTime.Now
            Else
                lclDate_Time = value
            End If
        End Set
    End Property

    Public Property ForWhom() As String
        Get
            ForWhom = lclForWhom
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclForWhom = ""
            Else
                value = value.Trim
                ' ForWhom is capped at 64 characters after trimming.
                If value.Length > 64 Then value = value.Substring(0, 64)
                lclForWhom = value
            End If
        End Set
    End Property

    Public Property NurseInitials() As String
        Get
            NurseInitials = lclNurseInitials
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclNurseInitials = ""
            Else
                value = value.Trim
                ' NurseInitials is capped at 3 characters after trimming.
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclNurseInitials = value
            End If
        End Set
    End Property

    Public Property Reason() As String
        Get
            Reason = lclReason
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclReason = ""
            Else
                value = value.Trim
                ' Reason is capped at 254 characters after trimming.
                If value.Length > 254 Then value = value.Substring(0, 254)
                lclReason = value
            End If
        End Set
    End Property


    Public Property Review_Action() As String
        Get
            Review_Action = lclReview_Action
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclReview_Action = ""
            Else
                value = value.Trim
                ' Review_Action is capped at 8 characters. It is part of the row's identity,
                ' so longer actions that share their first 8 characters become the same key.
                If value.Length > 8 Then value = value.Substring(0, 8)
                lclReview_Action = value
            End If
        End Set
    End Property


    Public Property School_No() As Short
        Get
            School_No = lclSchool_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                ' The null branch gives 1, while the field's own default is -1.
                lclSchool_No = 1
            Else
                lclSchool_No = value
            End If
        End Set
    End Property


    Public Property Student_Key() As Integer
        Get
            Student_Key = lclStudent_Key
        End Get
        Set(ByVal value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    '
    ' ==============================================================================================================
    '  Methods 
    '      Text property (get&set), Student_Key property (get&set)
    '      comments follow each function header to show use.
    ' ==============================================================================================================
    '

    '   Text Property - Read
    '   ====================
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sb As New StringBuilder
            Dim delm As String
            If delim = "," Then
                delm = delim & " "
            Else
                delm = delim
            End If
            sb.Append(Prep_Fld(Student_Key))
            sb.Append(delm & Prep_Fld(Visit_No))
            ' Date_Time uses the same Prep_Fld(..., True) form as the update and delete WHERE
            ' clauses.
            sb.Append(delm & Prep_Fld(Date_Time, True))
            sb.Append(delm & Prep_Fld(Review_Action))
            sb.Append(delm & Prep_Fld(NurseInitials))
            sb.Append(delm & Prep_Fld(ForWhom))
            sb.Append(delm & Prep_Fld(Reason))
            sb.Append(delm & Prep_Fld(School_No))
            Return sb.ToString
        End Get


        '   Text Property - Update
        '   ======================
        Set(ByVal Value As String)
            Dim at() As String = Value.Split(Convert.ToChar(delim))
            Dim xt As Integer = at.GetUpperBound(0)
            ' Accepts 7 or 8 fields; School_No is optional. Any other count leaves the record
            ' unchanged.
            If xt < 6 OrElse xt > 7 Then Exit Property
            ' Need to get Unformatted(Blank=Null) as
            '  have dates & numbers that are going into Long or Int DB fields.
            Student_Key = UnPrep_FldI(at(0))
            Visit_No = UnPrep_FldS(at(1))
            Date_Time = UnPrep_FldD(at(2))
            Review_Action = UnPrep_FldC(at(3))
            NurseInitials = UnPrep_FldC(at(4))
            ForWhom = UnPrep_FldC(at(5))
            Reason = UnPrep_FldC(at(6))
            ' When School_No is absent, its current value is kept.
            If xt > 6 Then School_No = UnPrep_FldS(at(7))
        End Set
    End Property

    Public Property Visit_No() As Short
        Get
            Visit_No = lclVisit_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclVisit_No = -1
            Else
                lclVisit_No = value
            End If
        End Set
    End Property


    ' Order local variable first followed by any property procedure for that variable.
    ' Public Properties DO NOT get the Dim space between them (space is for non-exposed variables)!
    ' Private property procedures DO get the Dim space after them.

    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        ' Just builds the "SET ... WHERE ... " portion of the UpDate statement.
        Dim sb As New StringBuilder

        ' Date_Time and Review_Action are identity columns, so they are never SET. Changing
        ' either in memory makes the update match a different row or none.
        sb.Append(" SET NurseInitials = " & Prep_Fld(NurseInitials))
        sb.Append(", ForWhom = " & Prep_Fld(ForWhom))
        sb.Append(", Reason = " & Prep_Fld(Reason))
        sb.Append(", School_No = " & Prep_Fld(School_No))
        sb.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        sb.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
        sb.Append(" AND Date_Time = " & Prep_Fld(Date_Time, True))
        sb.Append(" AND Review_Action = " & Prep_Fld(Review_Action))

        BuildUpdateStatement = sb.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = CatchNullI(dr, 0)
        Visit_No = CatchNullS(dr, 1)
        ' Columns are read by position, so the SELECT must return them in this order.
        Date_Time = CatchNullD(dr, 2)
        Review_Action = CatchNullC(dr, 3)
        NurseInitials = CatchNullC(dr, 4)
        ForWhom = CatchNullC(dr, 5)
        Reason = CatchNullC(dr, 6)
        ' School_No is read only when the reader has an eighth column.
        If dr.FieldCount > 7 Then
            School_No = CatchNullS(dr, 7)
        End If
    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
    End Sub

End Class
