' Represents one row of a student visit log and converts it to and from a data reader, a delimited
' text line and an UPDATE clause. Each property setter normalises its input, either trimming
' strings and cutting them to fixed widths or falling back to a default. FillSQL, the Text setter
' and outside callers therefore all pass through the same rules. FillSQL reads a reader row by
' column position, and Text writes and parses a line whose field positions are fixed by the COL_
' constants. BuildUpdateStatement emits the SET and WHERE parts keyed on Student_Key, Visit_No and
' Revision_No. Setting Modified to True also tints an optional attached TextBox, and hasDocs
' queries the database on every read.
Option Compare Text
Imports System.Text
Imports System.Data.SqlClient
Imports System.Windows.Controls
Imports System.Windows.Media

''' <summary>
''' Exposes FillSQL, BuildUpdateStatement and GetSubData through IdbTable.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Log
    Implements IdbTable

    ' Field positions in Text, in the order the getter writes them.
    Private Const COL_Student_Key As Integer = 0
    Private Const COL_Visit_No As Integer = 1
    Private Const COL_Revision_No As Integer = 2
    Private Const COL_Visit_Type As Integer = 3
    Private Const COL_On_Going As Integer = 4
    Private Const COL_Visit_Date As Integer = 5
    Private Const COL_Time_In As Integer = 6
    Private Const COL_Time_Out As Integer = 7
    Private Const COL_Admitted_By As Integer = 8
    Private Const COL_ReleaseTo As Integer = 9
    Private Const COL_Student_Explanation As Integer = 10
    Private Const COL_Pain_Level_In As Integer = 11
    Private Const COL_Pain_Level_Out As Integer = 12
    Private Const COL_Temperature As Integer = 13
    Private Const COL_Notes As Integer = 14
    Private Const COL_Last_Changed As Integer = 15
    Private Const COL_SentFrom As Integer = 16
    Private Const COL_Contacted As Integer = 17
    Private Const COL_School_No As Integer = 18
    Private Const COL_ShortDescr As Integer = 19
    Private Const COL_VisitResult As Integer = 20
    ''' <summary>
    ''' This is the highest position, 21, so a full line from the getter has 22 fields and an upper
    ''' bound of 21 in the setter.
    ''' </summary>
    Private Const COL_Recorded_By As Integer = 21

    ''' <summary>
    ''' These defaults match what the setters fall back to: -1 for Student_Key, Visit_No and
    ''' School_No, empty strings, zero numbers and 1900-01-01 for Visit_Date.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclVisit_No As Short = -1
    Private lclRevision_No As Short = 0
    Private lclVisit_Type As String = ""
    Private lclOn_Going As Short = 0
    Private lclVisit_Date As Date = #1900-01-01#
    Private lclTime_In As Short = 0
    Private lclTime_Out As Short = 0
    Private lclAdmitted_By As String = ""
    Private lclReleaseTo As String = ""
    Private lclStudent_Explanation As String = ""
    Private lclPain_Level_In As Short = 0
    Private lclPain_Level_Out As Short = 0
    Private lclTemperature As Double = 0
    Private lclNotes As String = ""
    Private lclSentFrom As String = ""
    ''' <summary>
    ''' Unlike Visit_Date, this starts at the moment the object is created, while its setter's
    ''' fall-back value is 1900-01-01.
    ''' </summary>
    Private lclLast_Changed As Date = Now()
    Private lclContacted As String = ""
    Private lclSchool_No As Short = -1
    Private lclShortDescrip As String = ""
    Private lclVisitResult As String = ""
    Private lclRecorded_By As String = ""

    Private changed As Boolean = False
    ''' <summary>
    ''' Optional text box that is tinted when Modified becomes True; it may be left unset.
    ''' </summary>
    Private updControl As TextBox

    Public Property Admitted_By() As String
        Get
            Return lclAdmitted_By
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclAdmitted_By = ""
            Else
                value = value.Trim
                ' The value is trimmed before it is cut, so " ABCD " is stored as "ABC";
                ' Recorded_By uses the same three-character cap.
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclAdmitted_By = value
            End If
        End Set
    End Property

    Public Property Contacted As String
        Get
            Return lclContacted
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclContacted = ""
            Else
                value = value.Trim
                ' The same trim-then-truncate pattern caps the other strings as well: SentFrom at
                ' 32 characters, ReleaseTo at 50, Visit_Type at 25, ShortDescrip at 255 and
                ' VisitResult at 1024.
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclContacted = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each read runs a COUNT query through NA_Globals.DBType; nothing is cached, so the result
    ''' reflects the database at that moment.
    ''' </summary>
    Public ReadOnly Property hasDocs As Boolean
        Get
            Dim sCnt As String
            Dim Lwr_Seq, Upr_Seq As Integer

            Lwr_Seq = -1
            ' convertSeq_No fills Lwr_Seq by reference from the visit and revision numbers, and
            ' the query then counts documents whose Seq_No falls in the ten values from Lwr_Seq to
            ' Lwr_Seq + 9.
            Call convertSeq_No(Lwr_Seq, lclVisit_No, lclRevision_No)
            sCnt = "Select COUNT(*) from ExtDocuments"
            sCnt = sCnt & (" Where Student_Key = " & Prep_Fld(lclStudent_Key))
            sCnt = sCnt & (" And Document_Type = 'Visit Docus'")
            Upr_Seq = Lwr_Seq + 9
            sCnt = sCnt & (" And Seq_No Between " & Lwr_Seq.ToString & " And " & Upr_Seq.ToString)
            sCnt = DB_Access.ScalarResult(NA_Globals.DBType, sCnt)

            ' Prefixing "0" turns an empty result into "0" and a count such as "3" into "03", so
            ' the property is True only when the count is above zero.
            Return (0 < ParseInt(("0" & sCnt), -1))
        End Get
    End Property

    Public Property Last_Changed() As Date
        Get
            Return lclLast_Changed
        End Get
        Set(ByVal value As Date)
            If IsDBNull(value) Then
                lclLast_Changed = #1900-01-01#
            Else
                lclLast_Changed = value
            End If
        End Set
    End Property

    Public Property Modified() As Boolean
        Get
            Return changed
        End Get
        Set(ByVal value As Boolean)
            changed = value
            ' Only a True value triggers the tint, and setting False leaves the control's colours
            ' as they are. The flag is stored first, so any failure while tinting, such as no
            ' control being attached, is swallowed without losing it.
            If value Then
                Try
                    ColourUpdControl()
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ' Apart from Modified, so that Modified runs where the WPF assemblies are absent (tests on Linux).
    Private Sub ColourUpdControl()
        ' Raises an exception when no control is attached; the Try in Modified absorbs it.
        updControl.Background = Brushes.LightBlue
        updControl.Foreground = Brushes.DarkGray
    End Sub

    Public Property Notes() As String
        Get
            Return lclNotes
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclNotes = ""
            Else
                value = value.Trim
                ' Notes and Student_Explanation are both capped at 7900 characters.
                If value.Length > 7900 Then value = value.Substring(0, 7900)
                lclNotes = value
            End If
        End Set
    End Property

    Public Property On_Going() As Short
        Get
            Return lclOn_Going
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclOn_Going = 0
            Else
                ' Only 0, 1 and 2 are kept; any other number, such as 5 or -1, becomes 0.
                If (value >= 0) AndAlso (value <= 2) Then
                    lclOn_Going = value
                Else
                    lclOn_Going = 0
                End If
            End If
        End Set
    End Property

    Public Property Pain_Level_In() As Short
        Get
            Return lclPain_Level_In
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclPain_Level_In = 0
            Else
                ' Pain levels are stored as given, with no range check, unlike On_Going.
                lclPain_Level_In = value
            End If
        End Set
    End Property

    Public Property Pain_Level_Out() As Short
        Get
            Return lclPain_Level_Out
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclPain_Level_Out = 0
            Else
                lclPain_Level_Out = value
            End If
        End Set
    End Property

    Public Property Recorded_By As String
        Get
            Return lclRecorded_By
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclRecorded_By = ""
            Else
                value = value.Trim
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclRecorded_By = value
            End If
        End Set
    End Property


    Public Property ReleaseTo() As String
        Get
            Return lclReleaseTo
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclReleaseTo = ""
            Else
                value = value.Trim
                If value.Length > 50 Then value = value.Substring(0, 50)
                lclReleaseTo = value
            End If
        End Set
    End Property

    Public Property Revision_No() As Short
        Get
            Return lclRevision_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclRevision_No = 0
            Else
                lclRevision_No = value
            End If
        End Set
    End Property

    Public Property School_No() As Short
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

    Public Property SentFrom() As String
        Get
            Return lclSentFrom
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclSentFrom = ""
            Else
                value = value.Trim
                If value.Length > 32 Then value = value.Substring(0, 32)
                lclSentFrom = value
            End If
        End Set
    End Property

    Public Property ShortDescrip() As String
        Get
            Return lclShortDescrip
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclShortDescrip = ""
            Else
                value = value.Trim
                If value.Length > 255 Then value = value.Substring(0, 255)
                lclShortDescrip = value
            End If
        End Set
    End Property

    Public Property Student_Explanation() As String
        Get
            Return lclStudent_Explanation
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclStudent_Explanation = ""
            Else
                value = value.Trim
                If value.Length > 7900 Then value = value.Substring(0, 7900)
                lclStudent_Explanation = value
            End If
        End Set
    End Property

    Public Property Student_Key() As Integer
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

    Public Property Temperature() As Double
        Get
            Return lclTemperature
        End Get
        Set(value As Double)
            If IsDBNull(value) Then
                lclTemperature = 0
            Else
                lclTemperature = value
            End If
        End Set
    End Property

    Public Property Text(ByVal delim As String) As String
        Get
            Dim res As New StringBuilder
            ' A comma delimiter is widened to ", " between fields, while any other delimiter is
            ' used as given; fields follow the COL_ order and each one is formatted by Prep_Fld.
            Dim dlm As String = IIf(delim = ",", (delim & " "), delim)

            res.Append(Prep_Fld(Student_Key))
            res.Append(dlm & Prep_Fld(Visit_No))
            res.Append(dlm & Prep_Fld(Revision_No))
            res.Append(dlm & Prep_Fld(Visit_Type))
            res.Append(dlm & Prep_Fld(On_Going))
            res.Append(dlm & Prep_Fld(Visit_Date))
            res.Append(dlm & Prep_Fld(Time_In))
            res.Append(dlm & Prep_Fld(Time_Out))
            res.Append(dlm & Prep_Fld(Admitted_By))
            res.Append(dlm & Prep_Fld(ReleaseTo))
            res.Append(dlm & Prep_Fld(Student_Explanation))
            res.Append(dlm & Prep_Fld(Pain_Level_In))
            res.Append(dlm & Prep_Fld(Pain_Level_Out))
            res.Append(dlm & Prep_Fld(Temperature))
            res.Append(dlm & Prep_Fld(Notes))
            ' Last_Changed is the only field formatted with Prep_Fld's second argument set to
            ' True.
            res.Append(dlm & Prep_Fld(Last_Changed, True))
            res.Append(dlm & Prep_Fld(SentFrom))
            res.Append(dlm & Prep_Fld(Contacted))
            res.Append(dlm & Prep_Fld(School_No))
            res.Append(dlm & Prep_Fld(ShortDescrip))
            res.Append(dlm & Prep_Fld(VisitResult))
            res.Append(dlm & Prep_Fld(Recorded_By))

            Return res.ToString
        End Get
        Set(ByVal Value As String)
            ' Convert.ToChar requires delim to be exactly one character, and only that character
            ' splits the line.
            Dim sRow() As String = Value.Split(Convert.ToChar(delim))
            ' rowLen is the highest index, one less than the field count: 18 fields give 17.
            Dim rowLen As Integer = sRow.GetUpperBound(0)

            ' Lines with fewer than 18 or more than 22 fields are ignored and leave every property
            ' unchanged.
            If rowLen < 17 OrElse rowLen > 21 Then Exit Property

            Student_Key = UnPrep_FldI(sRow(COL_Student_Key))
            Visit_No = UnPrep_FldS(sRow(COL_Visit_No))
            Revision_No = UnPrep_FldS(sRow(COL_Revision_No))
            Visit_Type = UnPrep_FldC(sRow(COL_Visit_Type))
            On_Going = UnPrep_FldS(sRow(COL_On_Going))
            Visit_Date = UnPrep_FldD(sRow(COL_Visit_Date))
            Time_In = UnPrep_FldS(sRow(COL_Time_In))
            Time_Out = UnPrep_FldS(sRow(COL_Time_Out))
            Admitted_By = UnPrep_FldC(sRow(COL_Admitted_By))
            ReleaseTo = UnPrep_FldC(sRow(COL_ReleaseTo))
            Student_Explanation = UnPrep_FldC(sRow(COL_Student_Explanation))
            Pain_Level_In = UnPrep_FldS(sRow(COL_Pain_Level_In))
            Pain_Level_Out = UnPrep_FldS(sRow(COL_Pain_Level_Out))
            Temperature = UnPrep_FldR(sRow(COL_Temperature))
            Notes = UnPrep_FldC(sRow(COL_Notes))
            Last_Changed = UnPrep_FldD(sRow(COL_Last_Changed))
            SentFrom = UnPrep_FldC(sRow(COL_SentFrom))
            Contacted = UnPrep_FldC(sRow(COL_Contacted))
            ' Shorter layouts are accepted. With 18 fields, School_No becomes -1 and the three
            ' later strings are emptied. With 19 or 20 fields, School_No is read and those strings
            ' are emptied.
            If rowLen > 17 Then
                School_No = UnPrep_FldS(sRow(COL_School_No))
                If rowLen > 19 Then
                    ShortDescrip = UnPrep_FldC(sRow(COL_ShortDescr))
                    VisitResult = UnPrep_FldC(sRow(COL_VisitResult))
                    ' With exactly 21 fields, ShortDescrip and VisitResult are read but
                    ' Recorded_By is not touched and keeps its earlier value; only 22 fields fill
                    ' everything.
                    If rowLen > 20 Then         ' Recorded_By
                        Recorded_By = UnPrep_FldC(sRow(COL_Recorded_By))
                    End If
                Else
                    ShortDescrip = ""
                    VisitResult = ""
                    Recorded_By = ""
                End If
            Else
                School_No = -1
                ShortDescrip = ""
                VisitResult = ""
                Recorded_By = ""
            End If

        End Set
    End Property

    Public Property Time_In() As Short
        Get
            Return lclTime_In
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclTime_In = 0
            Else
                lclTime_In = value
            End If
        End Set
    End Property

    Public Property Time_Out() As Short
        Get
            Return lclTime_Out
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclTime_Out = 0
            Else
                lclTime_Out = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attaching a control here is what gives Modified something to tint.
    ''' </summary>
    Public Property UpdateControl() As TextBox
        Get
            Return updControl
        End Get
        Set(ByVal value As TextBox)
            updControl = value
        End Set
    End Property

    ''' <summary>
    ''' Starts off the Visit with just a date and no semblance of a Visit ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Visit_Date() As Date
        Get
            Return lclVisit_Date
        End Get
        Set(ByVal value As Date)
            If IsDBNull(value) Then
                lclVisit_Date = #1900-01-01#
            Else
                lclVisit_Date = value
            End If
        End Set
    End Property

    Public Property Visit_No() As Short
        Get
            Return lclVisit_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclVisit_No = -1
            Else
                lclVisit_No = value
            End If
        End Set
    End Property

    Public Property Visit_Type() As String
        Get
            Return lclVisit_Type
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclVisit_Type = ""
            Else
                value = value.Trim
                If value.Length > 25 Then value = value.Substring(0, 25)
                lclVisit_Type = value
            End If
        End Set
    End Property

    Public Property VisitResult As String
        Get
            Return lclVisitResult
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclVisitResult = ""
            Else
                value = value.Trim
                If value.Length > 1024 Then value = value.Substring(0, 1024)
                lclVisitResult = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Produces only the SET list and the WHERE clause; the caller has to put UPDATE and the table
    ''' name in front.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sql As New StringBuilder

        sql.Append(" SET Visit_Type = " & Prep_Fld(Visit_Type))
        sql.Append(", On_Going = " & Prep_Fld(On_Going))
        sql.Append(", Visit_Date = " & Prep_Fld(Visit_Date))
        sql.Append(", Time_In = " & Prep_Fld(Time_In))
        sql.Append(", Time_Out = " & Prep_Fld(Time_Out))
        sql.Append(", Admitted_By = " & Prep_Fld(Admitted_By))
        sql.Append(", ReleaseTo = " & Prep_Fld(ReleaseTo))
        sql.Append(", Student_Explanation = " & Prep_Fld(Student_Explanation))
        sql.Append(", Pain_Level_In = " & Prep_Fld(Pain_Level_In))
        sql.Append(", Pain_Level_Out = " & Prep_Fld(Pain_Level_Out))
        sql.Append(", Temperature = " & Prep_Fld(Temperature))
        sql.Append(", Notes = " & Prep_Fld(Notes))
        sql.Append(", SentFrom = " & Prep_Fld(SentFrom))
        ' Last_Changed is written as the time the statement is built, not the value held in
        ' lclLast_Changed.
        sql.Append(", Last_Changed = " & Prep_Fld(Now(), True))
        sql.Append(", Contacted = " & Prep_Fld(Contacted))
        sql.Append(", School_No = " & Prep_Fld(School_No))
        sql.Append(", ShortDescrip = " & Prep_Fld(ShortDescrip))
        sql.Append(", VisitResult = " & Prep_Fld(VisitResult))
        sql.Append(", Recorded_By = " & Prep_Fld(Recorded_By))

        ' The three key columns appear only in WHERE, so this statement does not change which row
        ' a record is keyed to.
        sql.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        sql.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
        sql.Append(" AND Revision_No = " & Prep_Fld(Revision_No))

        BuildUpdateStatement = sql.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        ' Columns are read by position 0 to 20, so the query must return them in the COL_ order;
        ' each value goes through its property setter and is trimmed, truncated or clamped on the
        ' way in.
        Student_Key = CatchNullI(dr, 0)
        Visit_No = CatchNullS(dr, 1)
        Revision_No = CatchNullS(dr, 2)
        Visit_Type = CatchNullC(dr, 3)
        On_Going = CatchNullS(dr, 4)
        Visit_Date = CatchNullD(dr, 5)
        Time_In = CatchNullS(dr, 6)
        Time_Out = CatchNullS(dr, 7)
        Admitted_By = CatchNullC(dr, 8)
        ReleaseTo = CatchNullC(dr, 9)
        Student_Explanation = CatchNullC(dr, 10)
        Pain_Level_In = CatchNullS(dr, 11)
        Pain_Level_Out = CatchNullS(dr, 12)
        Temperature = CatchNullR(dr, 13)
        Notes = CatchNullC(dr, 14)
        Last_Changed = CatchNullD(dr, 15)
        SentFrom = CatchNullC(dr, 16)
        Contacted = CatchNullC(dr, 17)
        School_No = CatchNullS(dr, 18)
        ShortDescrip = CatchNullC(dr, 19)
        VisitResult = CatchNullC(dr, 20)

        ' Recorded_By is read only when the reader has a 22nd column; otherwise it keeps its
        ' earlier value.
        If dr.FieldCount > 21 Then
            Recorded_By = CatchNullC(dr, 21)
        End If

    End Sub

    ''' <summary>
    ''' No related data is loaded for a visit log entry.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub
End Class
