' Holds one MedTrack row keyed by Student_Key, Med_Key, Med_No, Brought_Date and Seq_No. Its
' property setters replace DB nulls with defaults, and they trim text and cut it to column width.
' A row is loaded from a SqlDataReader by column ordinal, can be turned into delimited text and
' back, and is written through a SET/WHERE fragment that leaves the key columns out of the update.
' A row with a negative Start_Level is an associated row: its Brought_Date stores a sequence
' number (see AssociatedSeqNo) rather than a real date. Status grades a row from -1 to 2 by
' comparing its dates with today or a given date, and any date before 6/24/1905 counts as unset.
Option Compare Text

Imports System.Text
Imports System.Data.SqlClient



<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MedTrack
    Implements IdbTable

    ''' <summary>
    ''' The defaults below mark an unfilled record: -1 keys fail MedTracks.RecordIsValid, and
    ''' 1/1/1900 falls under the 6/24/1905 cutoff that Status and MedTracks.DateSort treat as no
    ''' date.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclMed_Key As Short = -1
    Private lclMed_No As Integer = 1
    Private lclBrought_Date As Date = #1/1/1900#
    Private lclSeq_No As Short = 1
    Private lclExpiration_Date As Date = #1/1/1900#
    Private lclStart_Level As Decimal = 0
    Private lclCurrent_Level As Decimal = 0
    Private lclBrought_By As String = ""
    Private lclDisposition As String = ""

    ''' <summary>
    ''' FillSQL and Text leave this flag unchanged, while MedTracks.Copy carries it over to the new
    ''' object.
    ''' </summary>
    Private lclIsNew As Boolean = True

    ''' <summary>
    ''' Only associated rows (Start_Level &lt; 0) use Brought_Date to hold the Seq_No of the row
    ''' they belong to, stored as a day count from 1/1/1900. Other rows read -1 and ignore writes.
    ''' Example: setting 5 stores 1/5/1900, and reading gives 4 days + 1 = 5. Start_Level must be
    ''' negative before this is set, or the value is dropped; values of 0 or less are also dropped.
    ''' </summary>
    Public Property AssociatedSeqNo() As Short
        Get
            If lclStart_Level < 0 Then
                Return System.Convert.ToInt16(lclBrought_Date.Subtract(#1/1/1900#).Days + 1)
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Short)
            If lclStart_Level < 0 Then
                If value > 0 Then
                    lclBrought_Date = #1/1/1900#.AddDays(value - 1)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is trimmed and then cut to 12 characters, so text longer than that is shortened
    ''' silently.
    ''' </summary>
    Public Property Brought_By() As String
        Get
            Return lclBrought_By
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclBrought_By = ""
                Exit Property
            End If
            Value = Value.Trim
            If Value.Length > 12 Then
                Value = Value.Substring(0, 12)
            End If
            lclBrought_By = Value
        End Set
    End Property
    Public Property Brought_Date() As Date
        Get
            Return lclBrought_Date
        End Get
        Set(ByVal value As Date)
            If IsDBNull(value) Then
                lclBrought_Date = #1/1/1900#
            Else
                lclBrought_Date = value
            End If
        End Set
    End Property

    Public Property Current_Level() As Decimal
        Get
            Return lclCurrent_Level
        End Get
        Set(ByVal value As Decimal)
            If IsDBNull(value) Then
                lclCurrent_Level = 0
            Else
                lclCurrent_Level = value
            End If
        End Set
    End Property
    Public Property Disposition() As String
        Get
            Return lclDisposition
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclDisposition = ""
            Else
                Value = Value.Trim
                ' The allowed width follows _DB_VersionNo: 43000 or more allows 24 characters, and
                ' anything lower allows 16. Example: a 20-character value is kept whole on the
                ' higher version and cut to 16 on the lower.
                If _DB_VersionNo >= 43000 Then
                    If Value.Length > 24 Then
                        Value = Value.Substring(0, 24)
                    End If
                Else
                    If Value.Length > 16 Then
                        Value = Value.Substring(0, 16)
                    End If
                End If
                lclDisposition = Value
            End If
        End Set
    End Property
    Public Property Expiration_Date() As Date
        Get
            Return lclExpiration_Date
        End Get
        Set(ByVal value As Date)
            If IsDBNull(value) Then
                lclExpiration_Date = #1/1/1900#
            Else
                lclExpiration_Date = value
            End If
        End Set
    End Property
    Public Property IsNew() As Boolean
        Get
            Return lclIsNew
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclIsNew = False
            Else
                lclIsNew = Value
            End If
        End Set
    End Property

    Public Property Med_Key() As Short
        Get
            Return lclMed_Key
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclMed_Key = -1
            Else
                lclMed_Key = Value
            End If
        End Set
    End Property
    Public Property Med_No() As Integer
        Get
            Return lclMed_No
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclMed_No = 1
            Else
                lclMed_No = Value
            End If
        End Set
    End Property
    Public Property Seq_No() As Short
        Get
            Return lclSeq_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclSeq_No = 1
            Else
                lclSeq_No = Value
            End If
        End Set
    End Property
    Public Property Start_Level() As Decimal
        Get
            Return lclStart_Level
        End Get
        Set(ByVal value As Decimal)
            If IsDBNull(value) Then
                lclStart_Level = 0
            Else
                lclStart_Level = value
            End If
        End Set
    End Property
    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field order here must match the setter's indexes 0 to 9, and IsNew is not included. A
    ''' comma delimiter gets a trailing space on output, as in "5, 2, 1, ...". The setter still
    ''' splits on the bare comma, so every field after the first reaches its UnPrep helper with a
    ''' leading space.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim r As New StringBuilder
            Dim d As String
            If delim = "," Then
                d = delim & " "
            Else
                d = delim
            End If

            r.Append(Prep_Fld(Student_Key))
            r.Append(d & Prep_Fld(Med_Key))
            r.Append(d & Prep_Fld(Med_No))
            r.Append(d & Prep_Fld(Brought_Date))
            r.Append(d & Prep_Fld(Seq_No))
            r.Append(d & Prep_Fld(Expiration_Date))
            r.Append(d & Prep_Fld(Start_Level))
            r.Append(d & Prep_Fld(Current_Level))
            r.Append(d & Prep_Fld(lclBrought_By))
            r.Append(d & Prep_Fld(lclDisposition))

            Return r.ToString
        End Get
        Set(ByVal value As String)
            ' Convert.ToChar on a String throws unless delim is exactly one character, and a
            ' string with fewer than 10 fields raises an index error below.
            Dim Flds() As String = value.Split(Convert.ToChar(delim))

            Student_Key = UnPrep_FldI(Flds(0))
            Med_Key = UnPrep_FldS(Flds(1))
            Med_No = UnPrep_FldI(Flds(2))
            Brought_Date = UnPrep_FldD(Flds(3))
            Seq_No = UnPrep_FldS(Flds(4))
            Expiration_Date = UnPrep_FldD(Flds(5))
            Start_Level = UnPrep_FldR(Flds(6))
            Current_Level = UnPrep_FldR(Flds(7))
            ' Assigning through the properties reapplies the trimming and width cuts to the text
            ' fields.
            Brought_By = UnPrep_FldC(Flds(8))
            Disposition = UnPrep_FldC(Flds(9))
        End Set
    End Property

    ''' <summary>
    ''' Returns only the SET and WHERE parts of an update. The five key columns form the WHERE
    ''' clause and are never set, so changing a key on a loaded row makes this statement target the
    ''' row with the new key values, not the stored one.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim retval As New System.Text.StringBuilder

        retval.Append(" SET Expiration_Date = " & Prep_Fld(Expiration_Date))
        retval.Append(", Start_Level = " & Prep_Fld(Start_Level))
        retval.Append(", Current_Level = " & Prep_Fld(Current_Level))
        retval.Append(", Brought_By = " & Prep_Fld(Brought_By))
        retval.Append(", Disposition = " & Prep_Fld(Disposition))
        retval.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        retval.Append(" AND Med_Key = " & Prep_Fld(Med_Key))
        retval.Append(" AND Med_No = " & Prep_Fld(Med_No))
        retval.Append(" AND Brought_Date = " & Prep_Fld(Brought_Date))
        retval.Append(" AND Seq_No = " & Prep_Fld(Seq_No))

        Return retval.ToString
    End Function

    ''' <summary>
    ''' Columns are read by ordinal 0 to 9, so the query behind dr must return them in this order.
    ''' Values pass through the property setters, so text is trimmed and cut on load.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = CatchNullI(dr, 0)
        Med_Key = CatchNullS(dr, 1)
        Med_No = CatchNullI(dr, 2)
        Brought_Date = CatchNullD(dr, 3)
        Seq_No = CatchNullS(dr, 4)
        Expiration_Date = CatchNullD(dr, 5)
        Start_Level = CatchNullF(dr, 6)
        Current_Level = CatchNullF(dr, 7)
        Brought_By = CatchNullC(dr, 8)
        Disposition = CatchNullC(dr, 9)
    End Sub

    ''' <summary>
    ''' Does nothing for this table.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

    ''' <summary>
    ''' Grades the row against today. An associated row gives -1. A row brought on or before today
    ''' that has not yet expired gives 2, where an unset expiration counts as never expiring.
    ''' Otherwise the result is 1 when the expiration is unset or on or after dem_EndDate, and 0 if
    ''' not. Example: a row brought last month that expired yesterday gives 1 if dem_EndDate is
    ''' before yesterday.
    ''' </summary>
    Public Function Status() As Integer
        ' Static in an instance method, so it is computed on this object's first call and reused
        ' on every later call, even after the day changes.
        Static dem_EndDate As Date = Get_RecentStartDate()

        ' Grading happens only when at least one of the two dates is set, meaning on or after
        ' 6/24/1905.
        If Brought_Date >= #6/24/1905# OrElse Expiration_Date >= #6/24/1905# Then
            If Start_Level < 0 Then
                Return -1
            Else
                If Brought_Date <= Date.Today AndAlso (Expiration_Date < #6/24/1905# OrElse Expiration_Date >= Date.Today) Then
                    Return 2
                Else
                    If Expiration_Date < #6/24/1905# OrElse Expiration_Date >= dem_EndDate Then
                        Return 1
                    Else
                        Return 0
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same grading as Status(), but against asOfDate and without first requiring a set
    ''' date. The cut date comes from Get_RecentStartDate one year after asOfDate and is worked out
    ''' on every call.
    ''' </summary>
    Public Function Status(ByVal asOfDate As Date) As Integer
        If Start_Level < 0 Then
            Return -1
        Else
            If Brought_Date <= asOfDate AndAlso (Expiration_Date < #6/24/1905# OrElse Expiration_Date >= asOfDate) Then
                Return 2
            Else
                Dim dem_EndDate As Date = Get_RecentStartDate(asOfDate.AddYears(1))
                If Expiration_Date < #6/24/1905# OrElse Expiration_Date >= dem_EndDate Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        End If
    End Function

End Class
