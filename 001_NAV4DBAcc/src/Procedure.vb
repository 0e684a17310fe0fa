' Holds one row of a per-student procedure record as typed fields and moves it between three
' forms. FillSQL fills it from a SqlDataReader by column position. Text turns it into a delimited
' string and back. BuildUpdateStatement writes it out as the SET and WHERE tail of an UPDATE.
' Every property setter trims and cuts its input to a fixed width, so all three paths share the
' same limits. Student_Key, Proc_No and Seq_No together identify the row; they form the WHERE
' clause and key the Visit_Procs and Visit_Log lookups that tell whether, and on which dates, the
' procedure was given.
Option Compare Text
Option Explicit On
Imports System.Data.SqlClient

''' <summary>
''' Keeps this class out of COM type exposure, so it is reachable only from .NET callers.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Procedure

#Region " Class Globals "

    Implements IdbTable

    ''' <summary>
    ''' A value of -1 marks an object not yet tied to a student; SetInUse skips its database query
    ''' for any key below 1.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    ''' <summary>
    ''' Second part of the three-part row key used in every WHERE clause here.
    ''' </summary>
    Private lclProc_No As Short = -1
    ''' <summary>
    ''' Third part of the row key, telling apart several procedure rows with the same student and
    ''' Proc_No.
    ''' </summary>
    Private lclSeq_No As Integer = 0
    Private lclTime_Of_Day As Short = 0
    ''' <summary>
    ''' 1/1/1900 serves as the empty date throughout; Status treats any ToDate before 1/3/1900 as
    ''' having no end.
    ''' </summary>
    Private lclFromDate As Date = #1/1/1900#
    Private lclToDate As Date = #1/1/1900#
    Private lclFrequency As String = ""
    Private lclMed_OrdersOnFile As Boolean = False
    Private lclParent_PermOnFile As Boolean = False
    Private lclSHARS_Reimb As Boolean = False
    Private lclPrimary_Performer As String = ""
    Private lclBackup_Performer As String = ""
    Private lclLocation As String = ""
    Private lclSupplies_Locn As String = ""
    Private lclLatex_Allergy As Boolean = False
    Private lclNotes As String = ""
    Private lclChanged_By As String = ""
    ''' <summary>
    ''' Uses the same 1/1/1900 empty-date value as the other dates.
    ''' </summary>
    Private lclChangeDate As Date = #1/1/1900#
    Private lclSubType As String = ""
    Private lclTextFld1 As String = ""
    Private lclTextFld2 As String = ""
    Private lclTextFld3 As String = ""
    Private lclTextFld4 As String = ""
    Private lclTextFld5 As String = ""
    Private lclTextFld6 As String = ""
    Private lclTextFld7 As String = ""
    Private lclBoolFld1 As Boolean = False
    Private lclBoolFld2 As Boolean = False
    Private lclBoolFld3 As Boolean = False
    Private lclSelfCare As String = ""
    ''' <summary>
    ''' Written to or read from storage only when StartDB._DB_VersionNo is at least 51200, or when
    ''' the source carries a 31st field or column.
    ''' </summary>
    Private lclDoc_Seq_No As Integer = 0

    'Used for tracking object use.  (i.e., when opened)
    Private lclIsNew As Boolean = True

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Marks a freshly built object as new; FillSQL later replaces the flag with the result of
    ''' SetInUse.
    ''' </summary>
    Public Sub New()
        lclIsNew = True
    End Sub

#End Region

#Region " Properties (Alphabetically)"

    Public Property Backup_Performer() As String
        Get
            Return lclBackup_Performer
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclBackup_Performer = ""
            Else
                Value = Value.Trim
                ' Three characters is the stored width; for example "  ABCD " is trimmed to "ABCD"
                ' and then cut to "ABC".
                If Value.Length > 3 Then Value = Value.Substring(0, 3)
                lclBackup_Performer = Value
            End If
        End Set
    End Property

    Public Property BoolFld1() As Boolean
        Get
            Return lclBoolFld1
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclBoolFld1 = False
            Else
                lclBoolFld1 = Value
            End If
        End Set
    End Property

    Public Property BoolFld2() As Boolean
        Get
            Return lclBoolFld2
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclBoolFld2 = False
            Else
                lclBoolFld2 = Value
            End If
        End Set
    End Property

    Public Property BoolFld3() As Boolean
        Get
            Return lclBoolFld3
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclBoolFld3 = False
            Else
                lclBoolFld3 = Value
            End If
        End Set
    End Property

    Public Property Changed_By() As String
        Get
            Return lclChanged_By
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclChanged_By = ""
            Else
                Value = Value.Trim
                ' Same three-character limit as the performer fields, applied after trimming.
                If Value.Length > 3 Then Value = Value.Substring(0, 3)
                lclChanged_By = Value
            End If
        End Set
    End Property

    Public Property ChangeDate() As Date
        Get
            Return lclChangeDate
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclChangeDate = #1/1/1900#
            Else
                lclChangeDate = Value
            End If
        End Set
    End Property

    Public Property Doc_Seq_No() As Integer
        Get
            Return lclDoc_Seq_No
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclDoc_Seq_No = 0
            Else
                lclDoc_Seq_No = Value
            End If
        End Set
    End Property

    Public Property Frequency() As String
        Get
            Return lclFrequency
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclFrequency = ""
            Else
                Value = Value.Trim
                ' Frequency is stored as at most 16 characters after trimming.
                If Value.Length > 16 Then Value = Value.Substring(0, 16)
                lclFrequency = Value
            End If
        End Set
    End Property

    Public Property FromDate() As Date
        Get
            Return lclFromDate
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclFromDate = #1/1/1900#
            Else
                lclFromDate = Value
            End If
        End Set
    End Property

    Public Property IsNew() As Boolean
        Get
            Return lclIsNew
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                ' A database null here yields False, not the True the constructor sets.
                lclIsNew = False
            Else
                lclIsNew = Value
            End If
        End Set
    End Property

    Public Property Latex_Allergy() As Boolean
        Get
            Return lclLatex_Allergy
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclLatex_Allergy = False
            Else
                lclLatex_Allergy = Value
            End If
        End Set
    End Property

    Public Property Location() As String
        Get
            Return lclLocation
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclLocation = ""
            Else
                Value = Value.Trim
                ' Location is limited to 50 characters after trimming.
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclLocation = Value
            End If
        End Set
    End Property

    Public Property Med_OrdersOnFile() As Boolean
        Get
            Return lclMed_OrdersOnFile
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclMed_OrdersOnFile = False
            Else
                lclMed_OrdersOnFile = Value
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return lclNotes
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclNotes = ""
            Else
                Value = Value.Trim
                ' Notes keeps at most 8000 characters; longer text loses its tail without any
                ' warning.
                If Value.Length > 8000 Then Value = Value.Substring(0, 8000)
                lclNotes = Value
            End If
        End Set
    End Property

    Public Property Parent_PermOnFile() As Boolean
        Get
            Return lclParent_PermOnFile
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclParent_PermOnFile = False
            Else
                lclParent_PermOnFile = Value
            End If
        End Set
    End Property

    Public Property Primary_Performer() As String
        Get
            Return lclPrimary_Performer
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclPrimary_Performer = ""
            Else
                Value = Value.Trim
                ' Same three-character limit as Backup_Performer.
                If Value.Length > 3 Then Value = Value.Substring(0, 3)
                lclPrimary_Performer = Value
            End If
        End Set
    End Property

    Public Property Proc_No() As Short
        Get
            Return lclProc_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                ' A database null becomes 1 here, while the field itself starts at -1 before any
                ' assignment.
                lclProc_No = 1
            Else
                lclProc_No = Value
            End If
        End Set
    End Property

    Public Property SelfCare() As String
        Get
            Return lclSelfCare
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclSelfCare = ""
            Else
                Value = Value.Trim
                ' SelfCare is limited to 24 characters after trimming.
                If Value.Length > 24 Then Value = Value.Substring(0, 24)
                lclSelfCare = Value
            End If
        End Set
    End Property

    Public Property Seq_No() As Integer
        Get
            Return lclSeq_No
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclSeq_No = 0
            Else
                lclSeq_No = Value
            End If
        End Set
    End Property

    Public Property SHARS_Reimb() As Boolean
        Get
            Return lclSHARS_Reimb
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclSHARS_Reimb = False
            Else
                lclSHARS_Reimb = Value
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

    Public Property SubType() As String
        Get
            Return lclSubType
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclSubType = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclSubType = Value
            End If
        End Set
    End Property

    Public Property Supplies_Location() As String
        Get
            Return lclSupplies_Locn
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclSupplies_Locn = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclSupplies_Locn = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives the whole row as one delimited string and accepts the same layout back, so the order
    ''' of the Append calls in the getter and the index order in the setter must stay the same.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim lcls As New System.Text.StringBuilder
            Dim strDelim As String

            ' A comma delimiter is written as comma plus space for readability; any other
            ' delimiter is used as given.
            If delim = "," Then
                strDelim = delim & " "
            Else
                strDelim = delim
            End If

            ' Each value passes through GenDB.Prep_Fld, and the setter reverses it with the
            ' matching typed UnPrep_Fld function for each position.
            lcls.Append(GenDB.Prep_Fld(Student_Key))
            lcls.Append(strDelim & GenDB.Prep_Fld(Proc_No))
            lcls.Append(strDelim & GenDB.Prep_Fld(Seq_No))
            lcls.Append(strDelim & GenDB.Prep_Fld(Time_Of_Day))
            lcls.Append(strDelim & GenDB.Prep_Fld(FromDate))
            lcls.Append(strDelim & GenDB.Prep_Fld(ToDate))
            lcls.Append(strDelim & GenDB.Prep_Fld(Frequency))
            lcls.Append(strDelim & GenDB.Prep_Fld(Med_OrdersOnFile))
            lcls.Append(strDelim & GenDB.Prep_Fld(Parent_PermOnFile))
            lcls.Append(strDelim & GenDB.Prep_Fld(SHARS_Reimb))
            lcls.Append(strDelim & GenDB.Prep_Fld(Primary_Performer))
            lcls.Append(strDelim & GenDB.Prep_Fld(Backup_Performer))
            lcls.Append(strDelim & GenDB.Prep_Fld(Location))
            lcls.Append(strDelim & GenDB.Prep_Fld(Supplies_Location))
            lcls.Append(strDelim & GenDB.Prep_Fld(Latex_Allergy))
            lcls.Append(strDelim & GenDB.Prep_Fld(Notes))
            lcls.Append(strDelim & GenDB.Prep_Fld(Changed_By))
            lcls.Append(strDelim & GenDB.Prep_Fld(ChangeDate))
            lcls.Append(strDelim & GenDB.Prep_Fld(SubType))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld1))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld2))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld3))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld4))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld5))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld6))
            lcls.Append(strDelim & GenDB.Prep_Fld(TextFld7))
            lcls.Append(strDelim & GenDB.Prep_Fld(BoolFld1))
            lcls.Append(strDelim & GenDB.Prep_Fld(BoolFld2))
            lcls.Append(strDelim & GenDB.Prep_Fld(BoolFld3))
            lcls.Append(strDelim & GenDB.Prep_Fld(SelfCare))
            ' The 31st field is added only for database versions 51200 and later, so the output
            ' has 30 or 31 fields depending on the connected database.
            If StartDB._DB_VersionNo >= 51200 Then
                lcls.Append(strDelim & GenDB.Prep_Fld(Doc_Seq_No))
            End If

            Return lcls.ToString
        End Get

        Set(ByVal Value As String)
            Dim lclVals As String()
            Dim iCnt As Integer

            ' Only the first character of delim is used for splitting; for example "a, b" split on
            ' "," gives "a" and " b".
            lclVals = Value.Split(Convert.ToChar(delim))
            ' iCnt is the highest index, one less than the field count; 28 fields give 27.
            iCnt = lclVals.GetUpperBound(0)

            ' Accepts 28, 30 or 31 fields and leaves the object unchanged for any other count,
            ' without raising an error.
            If iCnt <> 27 AndAlso iCnt <> 29 AndAlso iCnt <> 30 Then Exit Property

            ' Each assignment goes through the property setter, so string widths and null defaults
            ' apply here too.
            Student_Key = GenDB.UnPrep_FldI(lclVals(0))
            Proc_No = GenDB.UnPrep_FldS(lclVals(1))
            Seq_No = GenDB.UnPrep_FldI(lclVals(2))
            Time_Of_Day = GenDB.UnPrep_FldS(lclVals(3))
            FromDate = GenDB.UnPrep_FldD(lclVals(4))
            ToDate = GenDB.UnPrep_FldD(lclVals(5))
            Frequency = GenDB.UnPrep_FldC(lclVals(6))
            Med_OrdersOnFile = GenDB.UnPrep_FldB(lclVals(7))
            Parent_PermOnFile = GenDB.UnPrep_FldB(lclVals(8))
            SHARS_Reimb = GenDB.UnPrep_FldB(lclVals(9))
            Primary_Performer = GenDB.UnPrep_FldC(lclVals(10))
            Backup_Performer = GenDB.UnPrep_FldC(lclVals(11))
            Location = GenDB.UnPrep_FldC(lclVals(12))
            Supplies_Location = GenDB.UnPrep_FldC(lclVals(13))
            Latex_Allergy = GenDB.UnPrep_FldB(lclVals(14))
            Notes = GenDB.UnPrep_FldC(lclVals(15))
            Changed_By = GenDB.UnPrep_FldC(lclVals(16))
            ChangeDate = GenDB.UnPrep_FldD(lclVals(17))
            SubType = GenDB.UnPrep_FldC(lclVals(18))
            TextFld1 = GenDB.UnPrep_FldC(lclVals(19))
            TextFld2 = GenDB.UnPrep_FldC(lclVals(20))
            TextFld3 = GenDB.UnPrep_FldC(lclVals(21))
            TextFld4 = GenDB.UnPrep_FldC(lclVals(22))
            TextFld5 = GenDB.UnPrep_FldC(lclVals(23))
            TextFld6 = GenDB.UnPrep_FldC(lclVals(24))
            TextFld7 = GenDB.UnPrep_FldC(lclVals(25))
            BoolFld1 = GenDB.UnPrep_FldB(lclVals(26))
            BoolFld2 = GenDB.UnPrep_FldB(lclVals(27))
            ' A 28-field string predates BoolFld3 and SelfCare; those fields and Doc_Seq_No are
            ' then reset, so no stale values remain from an earlier fill.
            If iCnt > 27 Then
                BoolFld3 = GenDB.UnPrep_FldB(lclVals(28))
                SelfCare = GenDB.UnPrep_FldC(lclVals(29))

                ' Only the 31-field layout carries Doc_Seq_No; the 30-field layout resets it to 0.
                If iCnt > 29 Then
                    Doc_Seq_No = GenDB.UnPrep_FldI(lclVals(30))
                Else
                    Doc_Seq_No = 0
                End If
            Else
                BoolFld3 = False
                SelfCare = ""
                Doc_Seq_No = 0
            End If
        End Set
    End Property

    Public Property TextFld1() As String
        Get
            Return lclTextFld1
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld1 = ""
            Else
                Value = Value.Trim
                ' TextFld1 and TextFld7 allow 511 characters, while TextFld2 to TextFld6 allow 50.
                If Value.Length > 511 Then Value = Value.Substring(0, 511)
                lclTextFld1 = Value
            End If
        End Set
    End Property

    Public Property TextFld2() As String
        Get
            Return lclTextFld2
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld2 = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclTextFld2 = Value
            End If
        End Set
    End Property

    Public Property TextFld3() As String
        Get
            Return lclTextFld3
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld3 = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclTextFld3 = Value
            End If
        End Set
    End Property

    Public Property TextFld4() As String
        Get
            Return lclTextFld4
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld4 = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclTextFld4 = Value
            End If
        End Set
    End Property

    Public Property TextFld5() As String
        Get
            Return lclTextFld5
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld5 = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclTextFld5 = Value
            End If
        End Set
    End Property

    Public Property TextFld6() As String
        Get
            Return lclTextFld6
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld6 = ""
            Else
                Value = Value.Trim
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclTextFld6 = Value
            End If
        End Set
    End Property

    Public Property TextFld7() As String
        Get
            Return lclTextFld7
        End Get
        Set(ByVal Value As String)
            'TruncateStr
            If IsDBNull(Value) Then
                lclTextFld7 = ""
            Else
                Value = Value.Trim
                If Value.Length > 511 Then Value = Value.Substring(0, 511)
                lclTextFld7 = Value
            End If
        End Set
    End Property

    Public Property Time_Of_Day() As Short
        Get
            Return lclTime_Of_Day
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                ' A database null becomes 1 here, while the field itself starts at 0.
                lclTime_Of_Day = 1
            Else
                lclTime_Of_Day = Value
            End If
        End Set
    End Property

    Public Property ToDate() As Date
        Get
            Return lclToDate
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclToDate = #1/1/1900#
            Else
                lclToDate = Value
            End If
        End Set
    End Property

#End Region

#Region "Functions (Alphabetically) "

    ''' <summary>
    ''' The result begins with " SET", so the caller must put an UPDATE and table name in front of
    ''' it. The three key columns appear only in the WHERE clause, so this statement can never
    ''' change the key of a row.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        'Builds the portion of the SQL Update statement that appears after the SET statement.

        Dim lcls As New System.Text.StringBuilder

        lcls.Append(" SET Time_Of_Day = " & GenDB.Prep_Fld(Time_Of_Day))
        lcls.Append(", FromDate = " & GenDB.Prep_Fld(FromDate))
        lcls.Append(", ToDate = " & GenDB.Prep_Fld(ToDate))
        lcls.Append(", Frequency = " & GenDB.Prep_Fld(Frequency))
        lcls.Append(", Med_OrdersOnFile = " & GenDB.Prep_Fld(Med_OrdersOnFile))
        lcls.Append(", Parent_PermOnFile = " & GenDB.Prep_Fld(Parent_PermOnFile))
        lcls.Append(", SHARS_Reimb = " & GenDB.Prep_Fld(SHARS_Reimb))
        lcls.Append(", Primary_Performer = " & GenDB.Prep_Fld(Primary_Performer))
        lcls.Append(", Backup_Performer = " & GenDB.Prep_Fld(Backup_Performer))
        lcls.Append(", Location = " & GenDB.Prep_Fld(Location))
        lcls.Append(", Supplies_Location = " & GenDB.Prep_Fld(Supplies_Location))
        lcls.Append(", Latex_Allergy = " & GenDB.Prep_Fld(Latex_Allergy))
        lcls.Append(", Notes = " & GenDB.Prep_Fld(Notes))
        lcls.Append(", Changed_By = " & GenDB.Prep_Fld(Changed_By))
        lcls.Append(", ChangeDate = " & GenDB.Prep_Fld(ChangeDate))
        lcls.Append(", SubType = " & GenDB.Prep_Fld(SubType))
        lcls.Append(", TextFld1 = " & GenDB.Prep_Fld(TextFld1))
        lcls.Append(", TextFld2 = " & GenDB.Prep_Fld(TextFld2))
        lcls.Append(", TextFld3 = " & GenDB.Prep_Fld(TextFld3))
        lcls.Append(", TextFld4 = " & GenDB.Prep_Fld(TextFld4))
        lcls.Append(", TextFld5 = " & GenDB.Prep_Fld(TextFld5))
        lcls.Append(", TextFld6 = " & GenDB.Prep_Fld(TextFld6))
        lcls.Append(", TextFld7 = " & GenDB.Prep_Fld(TextFld7))
        lcls.Append(", BoolFld1 = " & GenDB.Prep_Fld(BoolFld1))
        lcls.Append(", BoolFld2 = " & GenDB.Prep_Fld(BoolFld2))
        lcls.Append(", BoolFld3 = " & GenDB.Prep_Fld(BoolFld3))
        lcls.Append(", SelfCare = " & GenDB.Prep_Fld(SelfCare))
        ' Kept in step with the Text getter, so both write Doc_Seq_No only on databases at version
        ' 51200 or later.
        If StartDB._DB_VersionNo >= 51200 Then lcls.Append(", Doc_Seq_No = " & GenDB.Prep_Fld(Doc_Seq_No))

        'Build the where clause
        lcls.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))
        ' The three key columns together match at most the one row this object was loaded from, as
        ' long as that combination is unique in the table.
        lcls.Append(" AND Proc_No = " & GenDB.Prep_Fld(Proc_No))
        lcls.Append(" AND Seq_No = " & GenDB.Prep_Fld(Seq_No))

        Return lcls.ToString
    End Function

    ''' <summary>
    ''' Reads columns by ordinal position, so the SELECT that feeds this reader must list the
    ''' columns in this exact order. Each value passes through a GenDB.CatchNull function and then
    ''' the property setter, so nulls and width limits are handled in one place.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As System.Data.SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = GenDB.CatchNullI(dr, 0)
        Proc_No = GenDB.CatchNullS(dr, 1)
        Seq_No = GenDB.CatchNullI(dr, 2)
        Time_Of_Day = GenDB.CatchNullS(dr, 3)
        FromDate = GenDB.CatchNullD(dr, 4)
        ToDate = GenDB.CatchNullD(dr, 5)
        Frequency = GenDB.CatchNullC(dr, 6)
        Med_OrdersOnFile = GenDB.CatchNullB(dr, 7)
        Parent_PermOnFile = GenDB.CatchNullB(dr, 8)
        SHARS_Reimb = GenDB.CatchNullB(dr, 9)
        Primary_Performer = GenDB.CatchNullC(dr, 10)
        Backup_Performer = GenDB.CatchNullC(dr, 11)
        Location = GenDB.CatchNullC(dr, 12)
        Supplies_Location = GenDB.CatchNullC(dr, 13)
        Latex_Allergy = GenDB.CatchNullB(dr, 14)
        Notes = GenDB.CatchNullC(dr, 15)
        Changed_By = GenDB.CatchNullC(dr, 16)
        ChangeDate = GenDB.CatchNullD(dr, 17)
        SubType = GenDB.CatchNullC(dr, 18)
        TextFld1 = GenDB.CatchNullC(dr, 19)
        TextFld2 = GenDB.CatchNullC(dr, 20)
        TextFld3 = GenDB.CatchNullC(dr, 21)
        TextFld4 = GenDB.CatchNullC(dr, 22)
        TextFld5 = GenDB.CatchNullC(dr, 23)
        TextFld6 = GenDB.CatchNullC(dr, 24)
        TextFld7 = GenDB.CatchNullC(dr, 25)
        BoolFld1 = GenDB.CatchNullB(dr, 26)
        BoolFld2 = GenDB.CatchNullB(dr, 27)
        ' Readers with 28 columns skip BoolFld3 and SelfCare, and readers with 30 or fewer columns
        ' skip Doc_Seq_No; any skipped field is reset to its default.
        If dr.FieldCount > 28 Then
            BoolFld3 = GenDB.CatchNullB(dr, 28)
            SelfCare = GenDB.CatchNullC(dr, 29)
            If dr.FieldCount > 30 Then
                Doc_Seq_No = GenDB.CatchNullI(dr, 30)
            Else
                Doc_Seq_No = 0
            End If
        Else
            BoolFld3 = False
            SelfCare = ""
            Doc_Seq_No = 0
        End If

        ' Runs one count query against Visit_Procs for each row filled, so loading many rows makes
        ' that many extra round trips.
        IsNew = SetInUse()

    End Sub

    ''' <summary>
    ''' Returns the earliest and latest Visit_Log dates for the visits that used this procedure row,
    ''' through the ByRef parameters. The result is True only when the earliest date is later than
    ''' 1/1/1900.
    ''' </summary>
    Public Function GetAdminedRange(ByRef fromDate As Date, ByRef toDate As Date) As Boolean
        'Returns true if record's hasBeenAdmined is 'in progress', meaning
        '  there is an existing paired nurses_note record.

        Dim rtnVal As Boolean = False
        Dim lclSQL As String
        Dim dr As SqlDataReader = Nothing
        ' The outputs are reset first, so a caller gets the 1/1/1900 sentinels even when no rows
        ' match.
        fromDate = #1/1/1900#
        toDate = #1/1/1900#

        'Get low and high distinct dates from Vist_Log table
        lclSQL = "Select Min(l.Visit_Date), Max(l.Visit_Date) From Visit_Procs as p (Nolock)"
        lclSQL = lclSQL & " Left Join  Visit_Log as l (Nolock)"
        ' Visits are matched on student, visit number and revision together, so each Visit_Procs
        ' row pairs with its own Visit_Log revision.
        lclSQL = lclSQL & " On p.Student_Key = l.Student_Key And p.Visit_No = l.Visit_No And p.Revision_No = l.Revision_No"
        lclSQL = lclSQL & " Where p.Student_Key = " & Student_Key.ToString
        lclSQL = lclSQL & " And p.Proc_No = " & Proc_No.ToString
        lclSQL = lclSQL & " And p.Seq_No = " & Seq_No.ToString
        ' Min and Max with no GROUP BY return exactly one row; it holds nulls when nothing matches
        ' or when the left join finds no log row.
        dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, lclSQL)
        If dr.HasRows Then
            Do While dr.Read
                ' Nulls from the aggregates become 1/1/1900, so a procedure with no dated visit
                ' returns False.
                fromDate = GenDB.CatchNullD(dr, 0, #1/1/1900#)
                toDate = GenDB.CatchNullD(dr, 1, #1/1/1900#)

                rtnVal = fromDate > #1/1/1900#
                ' Only the single aggregate row is read; the loop exits after it.
                Exit Do
            Loop
        End If
        ' The reader is closed after the read, so the connection is free for the next command.
        dr.Close()

        Return rtnVal
    End Function

    ''' <summary>
    ''' Required by IdbTable; this record loads no child data, so the body is empty.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData
        '(not needed)
    End Sub

    ''' <summary>
    ''' Runs a scalar query on the three-part key and treats any non-empty result as proof that at
    ''' least one Visit_Procs row uses this procedure.
    ''' </summary>
    Public Function hasBeenAdmined() As Boolean
        'Returns false/true if there is at least one visit_proc associated with this Procedure row.

        Dim lclSQL As String

        lclSQL = "Select Student_Key From Visit_Procs (Nolock)"
        lclSQL &= " Where Student_Key = " & Student_Key.ToString
        lclSQL &= " And Proc_No = " & Proc_No.ToString
        lclSQL &= " And Seq_No = " & Seq_No.ToString
        lclSQL = StartDB.DB_Access.ScalarResult(StartDB.NA_Globals.DBType, lclSQL)
        Return lclSQL.Length > 0

    End Function

    ''' <summary>
    ''' Dates on or before 1/1/1980 are not treated as a real day; in that case the call falls back
    ''' to the overload without parameters, which checks only for a Visit_Procs row.
    ''' </summary>
    Public Function hasBeenAdmined(onDay As Date) As Boolean
        'Overloaded function for the procedure table.  Returns true if
        '  this proc row has been assigned to a visit, which includes
        '  a visit_date entry in the Visit_Log table on the onday date.

        Dim lclSQL As String

        If onDay > #1/1/1980# Then
            'Admined logic requires a Visit_Date in the Visit_Log table
            'Join Visit_Procs and Visit_Log to search for Student_Key values.
            lclSQL = "Select vp.Student_Key From Visit_Procs as vp (Nolock)"
            lclSQL &= " Left Join Visit_Log as vl (Nolock)"
            lclSQL &= " On vp.Visit_No = vl.Visit_No"
            lclSQL &= " And vp.Revision_No = vl.Revision_No"
            lclSQL &= " And vp.Student_Key = vl.Student_Key"
            lclSQL &= " Where vp.Student_Key = " & Student_Key.ToString
            lclSQL &= " And vp.Proc_No = " & Proc_No.ToString
            lclSQL &= " And vp.Seq_No = " & Seq_No.ToString
            ' Filtering on a Visit_Log column in the WHERE clause drops rows where the left join
            ' found no log row, so only visits with a log entry on onDay count.
            lclSQL &= " And vl.Visit_Date = " & GenDB.Prep_Fld(onDay)
        Else
            ' Admined logic only depends upon the presence of a
            '  Visit_Procs row.
            Return Me.hasBeenAdmined
        End If
        lclSQL = StartDB.DB_Access.ScalarResult(StartDB.NA_Globals.DBType, lclSQL)
        ' Uses the same non-empty rule as the overload without parameters: any returned key counts
        ' as having been given on that day.
        Return lclSQL.Length > 0

    End Function


    ''' <summary>
    ''' Counts the Visit_Procs rows on this three-part key and returns True when there are none. It
    ''' returns False for a key below 1 and also when the handled error is not thrown again.
    ''' </summary>
    Private Function SetInUse() As Boolean
        'returns true if there are no visit_proc rows
        '       for this procedure.

        Dim lclSQL As String
        Dim lclStr As String
        Dim rtnVal As Boolean = False

        Try
            ' Keys below 1, such as the initial -1, return False without querying the database.
            If Student_Key < 1 Then Return (rtnVal)

            lclSQL = "Select Count(Student_Key) From Visit_Procs"
            lclSQL = lclSQL & " Where Student_Key = " & Student_Key
            lclSQL = lclSQL & " And Proc_No = " & Proc_No.ToString
            lclSQL = lclSQL & " And Seq_No = " & Seq_No.ToString

            lclStr = StartDB.DB_Access.ScalarResult(StartDB.NA_Globals.DBType, lclSQL)
            lclStr = lclStr.Trim
            ' The "0" prefix lets an empty result parse as 0; for example "3" becomes "03", parses
            ' to 3, and gives False.
            rtnVal = (SharedFns.ParseInt("0" & lclStr, 0) = 0)

        Catch ex As Exception
            ' HandleError decides whether the exception is thrown again; if it returns False, the
            ' method falls through and returns False.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.All, 235144, "Error retrieving Meds in Use data.", ex, "No remedy is available.", "MedParts:SetInUse") Then Throw
        End Try

        Return rtnVal
    End Function


    ''' <summary>
    ''' Compares FromDate and ToDate with today's date and returns one of three codes. Any ToDate
    ''' before 1/3/1900, including the 1/1/1900 empty date, counts as no end date.
    ''' </summary>
    Public Function Status() As Integer
        'Returns: 0: inactive, 1: DISCONTINUED order, 2: ACTIVE order

        Static ActiveTS As Date = SharedFns.Get_RecentStartDate

        ' Active when the order has started and either has no end or ends today or later; for
        ' example FromDate 3/1, ToDate 1/1/1900 and today 5/1 give 2.
        If FromDate <= Date.Today AndAlso _
           (ToDate < #1/3/1900# OrElse ToDate >= Date.Today) Then Return 2

        ' Reached only when the order is not active. It returns 1 when ToDate is empty or falls on
        ' or after ActiveTS, which also covers an order with no end that has not started yet. For
        ' example, with today 5/1, FromDate 6/1 and ToDate 1/1/1900, the result is 1.
        If ToDate < #1/3/1900# OrElse ToDate >= ActiveTS Then Return 1

        ' Any order that ended before ActiveTS is inactive.
        Return 0

    End Function

    Public Function Status(asOfDate As Date) As Integer
        'same as status() but the ActiveTS is not the SYSDate
        'but is the passed-in parameter.

        '  Function added as t_1074 additional logic.


        'Returns: 0: inactive, 1: DISCONTINUED order, 2: ACTIVE order

        If FromDate <= asOfDate AndAlso _
           (ToDate < #1/3/1900# OrElse ToDate >= asOfDate) Then Return 2

        ' As in Status(), an order not active is discontinued when it is open-ended or ended on
        ' or after the start of the school year holding asOfDate.
        If ToDate < #1/3/1900# OrElse ToDate >= SharedFns.Get_RecentStartDate(asOfDate) Then Return 1

        ' The rules are the same as in Status(), but asOfDate replaces today and
        ' SharedFns.Get_RecentStartDate is called again on every call instead of being cached; a
        ' ToDate before that date gives 0.
        Return 0

    End Function

#End Region

End Class
