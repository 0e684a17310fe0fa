Option Compare Text

Imports System.Text

''' <summary>
''' Holds one to-do row keyed by School_No, Initials and Seq_No. FillSQL reads it from a reader,
''' Text round-trips it as one delimited line, and BuildUpdateStatement writes its SET/WHERE
''' fragment.
''' </summary>
Public Class To_Do
    Implements IdbTable

    Private lclSchool_No As Short
    Private lclInitials As String
    ''' <summary>
    ''' Seq_No tells apart several items for the same school and initials; -1 means no number has
    ''' been assigned.
    ''' </summary>
    Private lclSeq_No As Short
    Private lclStatus As String
    Private lclStatus_Date As Date
    Private lclType As String
    Private lclShortDescrip As String
    Private lclStart_Date As Date
    ''' <summary>
    ''' Start_Time and Notify_Time are Short values that default to 0, both in New and in the null
    ''' branches of their setters.
    ''' </summary>
    Private lclStart_Time As Short
    Private lclNotify_Date As Date
    Private lclNotify_Time As Short
    Private lclRecurs As String
    Private lclAction As String
    Private lclStudent_Key As Integer
    Private lclLongDescrip As String

    Sub New()
        ' -1, "" and 1/1/1900 are the same "no value" markers the setters' null branches use.
        lclSchool_No = -1
        lclInitials = ""
        lclSeq_No = -1
        lclStatus = ""
        lclStatus_Date = #1/1/1900#
        lclType = ""
        lclShortDescrip = ""
        lclStart_Date = #1/1/1900#
        lclStart_Time = 0
        lclNotify_Date = #1/1/1900#
        lclNotify_Time = 0
        lclRecurs = ""
        lclAction = ""
        lclStudent_Key = 0
        lclLongDescrip = ""
    End Sub

    Sub New(ByVal schlno As Short, inits As String)
        lclSchool_No = schlno
        lclInitials = inits
        ' The sequence number comes from To_Dos.Get_Next_Seq_No when the object is built, so each
        ' use of this constructor makes that call; the parameterless constructor leaves Seq_No at
        ' -1 instead.
        lclSeq_No = To_Dos.Get_Next_Seq_No(schlno, inits)
        lclStatus = ""
        lclStatus_Date = #1/1/1900#
        lclType = ""
        lclShortDescrip = ""
        lclStart_Date = #1/1/1900#
        lclStart_Time = 0
        lclNotify_Date = #1/1/1900#
        lclNotify_Time = 0
        lclRecurs = ""
        lclAction = ""
        lclStudent_Key = 0
        lclLongDescrip = ""
    End Sub

    Public Property Action As String
        Get
            Return lclAction
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAction = ""
            Else
                ' Action is trimmed and cut to 64 characters.
                value = value.Trim
                If value.Length > 64 Then
                    value = value.Substring(0, 64)
                End If
                lclAction = value
            End If
        End Set
    End Property

    Public Property Initials As String
        Get
            Return lclInitials
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclInitials = ""
            Else
                value = value.Trim
                ' For example " ABCD " becomes "ABC", which keeps Initials consistent with the
                ' 3-character key used in WHERE.
                If value.Length > 3 Then
                    value = value.Substring(0, 3)
                End If
                lclInitials = value
            End If
        End Set
    End Property

    Public Property LongDescription As String
        Get
            Return lclLongDescrip
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclLongDescrip = ""
            Else
                value = value.Trim
                ' At 6000 characters, LongDescription has the largest cap of any text field here;
                ' longer text is cut rather than rejected.
                If value.Length > 6000 Then
                    value = value.Substring(0, 6000)
                End If
                lclLongDescrip = value
            End If
        End Set
    End Property

    Public Property Notify_Date As Date
        Get
            Return lclNotify_Date
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclNotify_Date = #1/1/1900#
            Else
                lclNotify_Date = value
            End If
        End Set
    End Property

    Public Property Notify_Time As Short
        Get
            Return lclNotify_Time
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                ' A null Notify_Time gives 0, the same as the constructors.
                lclNotify_Time = 0
            Else
                lclNotify_Time = value
            End If
        End Set
    End Property

    Public Property Recurs As String
        Get
            Return lclRecurs
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclRecurs = ""
            Else
                value = value.Trim
                ' Recurs is trimmed and capped at 16 characters.
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclRecurs = value
            End If
        End Set
    End Property

    Public Property School_No As Short
        Get
            Return lclSchool_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclSchool_No = -1
            Else
                lclSchool_No = value
            End If
        End Set
    End Property

    Public Property Seq_No As Short
        Get
            Return lclSeq_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                ' A null Seq_No becomes -1, the same marker as an unassigned number.
                lclSeq_No = -1
            Else
                lclSeq_No = value
            End If
        End Set
    End Property

    Public Property ShortDescription As String
        Get
            Return lclShortDescrip
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclShortDescrip = ""
            Else
                value = value.Trim
                ' ShortDescription is trimmed and capped at 256 characters.
                If value.Length > 256 Then
                    value = value.Substring(0, 256)
                End If
                lclShortDescrip = value
            End If
        End Set
    End Property

    Public Property Start_Date As Date
        Get
            Return lclStart_Date
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclStart_Date = #1/1/1900#
            Else
                lclStart_Date = value
            End If
        End Set
    End Property

    Public Property Start_Time As Short
        Get
            Return lclStart_Time
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclStart_Time = 0
            Else
                lclStart_Time = value
            End If
        End Set
    End Property

    Public Property Status As String
        Get
            Return lclStatus
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclStatus = ""
            Else
                value = value.Trim
                ' Status is trimmed and capped at 16 characters.
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclStatus = value
            End If
        End Set
    End Property

    Public Property Status_Date As Date
        Get
            Return lclStatus_Date
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclStatus_Date = #1/1/1900#
            Else
                lclStatus_Date = value
            End If
        End Set
    End Property

    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                ' Null maps to -1 here.
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    Public Property Text(ByVal delim As String) As String
        Get
            Dim retStr As New StringBuilder
            ' A comma delimiter is followed by a space and any other delimiter is used bare, so
            ' "," gives "1, ABC" and "|" gives "1|ABC".
            Dim dlmtr = If(delim = ",", delim & " ", delim)

            ' The 15 fields are written in the same order the setter reads them and FillSQL's
            ' column indexes use.
            retStr.Append(Prep_Fld(School_No))
            retStr.Append(dlmtr & Prep_Fld(Initials))
            retStr.Append(dlmtr & Prep_Fld(Seq_No))
            retStr.Append(dlmtr & Prep_Fld(Status))
            ' Status_Date is the only date passed to Prep_Fld with True, and BuildUpdateStatement
            ' passes it the same way, so both outputs format it alike.
            retStr.Append(dlmtr & Prep_Fld(Status_Date, True))
            retStr.Append(dlmtr & Prep_Fld(Type))
            retStr.Append(dlmtr & Prep_Fld(ShortDescription))
            retStr.Append(dlmtr & Prep_Fld(Start_Date))
            retStr.Append(dlmtr & Prep_Fld(Start_Time))
            retStr.Append(dlmtr & Prep_Fld(Notify_Date))
            retStr.Append(dlmtr & Prep_Fld(Notify_Time))
            retStr.Append(dlmtr & Prep_Fld(Recurs))
            retStr.Append(dlmtr & Prep_Fld(Action))
            retStr.Append(dlmtr & Prep_Fld(Student_Key))
            retStr.Append(dlmtr & Prep_Fld(LongDescription))

            Return retStr.ToString
        End Get
        Set
            ' Value is the implicit setter argument; delim must be exactly one character for
            ' Convert.ToChar, otherwise it throws.
            Dim arry = Value.Split(Convert.ToChar(delim))
            ' Exactly 15 pieces (upper bound 14) are required; with 14 or 16 pieces the whole line
            ' is ignored and no property is partly filled.
            If arry.GetUpperBound(0) = 14 Then
                School_No = UnPrep_FldS(arry(0))
                Initials = UnPrep_FldC(arry(1))
                Seq_No = UnPrep_FldS(arry(2))
                Status = UnPrep_FldC(arry(3))
                Status_Date = UnPrep_FldD(arry(4))
                Type = UnPrep_FldC(arry(5))
                ShortDescription = UnPrep_FldC(arry(6))
                Start_Date = UnPrep_FldD(arry(7))
                Start_Time = UnPrep_FldS(arry(8))
                Notify_Date = UnPrep_FldD(arry(9))
                Notify_Time = UnPrep_FldS(arry(10))
                Recurs = UnPrep_FldC(arry(11))
                Action = UnPrep_FldC(arry(12))
                Student_Key = UnPrep_FldI(arry(13))
                LongDescription = UnPrep_FldC(arry(14))
            End If
        End Set
    End Property

    Public Property Type As String
        Get
            Return lclType
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclType = ""
            Else
                value = value.Trim
                ' Type is trimmed and capped at 16 characters.
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclType = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the " SET ... WHERE ..." fragment, so the caller must prefix the UPDATE and
    ''' table name. The three key fields are left out of SET, so changing one of them on this object
    ''' makes the statement target a different row.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sSql As New StringBuilder
        sSql.Append(" SET Status = " & Prep_Fld(Status))
        sSql.Append(", Status_Date = " & Prep_Fld(Status_Date, True))
        sSql.Append(", Type = " & Prep_Fld(Type))
        sSql.Append(", ShortDescription = " & Prep_Fld(ShortDescription))
        sSql.Append(", Start_Date = " & Prep_Fld(Start_Date))
        sSql.Append(", Start_Time = " & Prep_Fld(Start_Time))
        sSql.Append(", Notify_Date = " & Prep_Fld(Notify_Date))
        sSql.Append(", Notify_Time = " & Prep_Fld(Notify_Time))
        sSql.Append(", Recurs = " & Prep_Fld(Recurs))
        sSql.Append(", Action = " & Prep_Fld(Action))
        sSql.Append(", Student_Key = " & Prep_Fld(Student_Key))
        sSql.Append(", LongDescription = " & Prep_Fld(LongDescription))
        sSql.Append(" WHERE School_No = " & Prep_Fld(School_No))
        sSql.Append(" AND Initials = " & Prep_Fld(Initials))
        ' Seq_No completes the key, so the update touches only this one item among that user's
        ' to-dos.
        sSql.Append(" AND Seq_No = " & Prep_Fld(Seq_No))

        Return sSql.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        ' Columns 0 through 14 must come back in this exact order; a SELECT with a different
        ' column order fills the wrong properties.
        School_No = CatchNullS(dr, 0)
        Initials = CatchNullC(dr, 1)
        Seq_No = CatchNullS(dr, 2)
        Status = CatchNullC(dr, 3)
        Status_Date = CatchNullD(dr, 4)
        Type = CatchNullC(dr, 5)
        ShortDescription = CatchNullC(dr, 6)
        Start_Date = CatchNullD(dr, 7)
        Start_Time = CatchNullS(dr, 8)
        Notify_Date = CatchNullD(dr, 9)
        Notify_Time = CatchNullS(dr, 10)
        Recurs = CatchNullC(dr, 11)
        Action = CatchNullC(dr, 12)
        Student_Key = CatchNullI(dr, 13)
        LongDescription = CatchNullC(dr, 14)
    End Sub

    ''' <summary>
    ''' The body is empty, so calling this through IdbTable loads nothing for a to-do.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

    Public Overrides Function ToString() As String
        ' For example School_No 12, Initials "ABC" and Seq_No 3 give "12 - ABC (3)".
        Return School_No.ToString & " - " & Initials & " (" & Seq_No.ToString & ")"
    End Function
End Class
