Option Compare Text
Imports System.Data.SqlClient

''' <summary>
''' Provides access to a record in the Lists table
''' </summary>
''' <remarks></remarks>
''' <history>
'''  01/7/6    DE00388     Add ability to use school 999 settings.
''' </history>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class IniDatum
    Implements IdbTable
    ''' <summary>
    ''' School_No starts at -1, outside the 1 to 999 range that AssureKeyIsSet and RecordIsValid
    ''' accept, so a record whose school was never set fails both checks.
    ''' </summary>
    Private lclSchool_No As Short = -1
    Private lclSection_Name As String = ""
    Private lclKey_Name As String = ""
    Private lclKey_Value As String = ""

    Public Property Key_Name() As String
        Get
            Return lclKey_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclKey_Name = ""
                Exit Property
            End If

            Value = Value.Trim()
            ' Key names are trimmed and then cut to 32 characters. That is the same length
            ' Get_INI passes when it builds its Key_Name filter.
            If Value.Length > 32 Then Value = Value.Substring(0, 32)
            lclKey_Name = Value
        End Set
    End Property
    Public Property Key_Value() As String
        Get
            Return lclKey_Value
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclKey_Value = ""
                Exit Property
            End If

            Value = Value.Trim()
            ' A value longer than 2048 characters after trimming is cut short, not rejected.
            If Value.Length > 2048 Then Value = Value.Substring(0, 2048)
            lclKey_Value = Value
        End Set
    End Property
    Public Property School_No() As Short
        Get
            Return lclSchool_No
        End Get
        Set(ByVal Value As Short)
            lclSchool_No = Value
        End Set
    End Property
    Public Property Section_Name() As String
        Get
            Return lclSection_Name
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclSection_Name = ""
                Exit Property
            End If

            Value = Value.Trim()
            If Value.Length > 32 Then Value = Value.Substring(0, 32)
            lclSection_Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Get writes School_No, Section_Name, Key_Name and Key_Value in that order, with ", "
    ''' between them when delim is a comma. Set splits on delim converted to one character, so
    ''' delim must be exactly one character or Convert.ToChar throws. With comma output, every
    ''' field after the first reaches UnPrep with its leading space.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sb As New Text.StringBuilder
            Dim Spr As String
            If delim = "," Then Spr = delim & " " Else Spr = delim

            sb.Append(School_No.ToString())
            sb.Append(Spr & GenDB.Prep_Fld(Section_Name))
            sb.Append(Spr & GenDB.Prep_Fld(Key_Name))
            sb.Append(Spr & GenDB.Prep_Fld(Key_Value))

            Return sb.ToString()
        End Get
        Set(ByVal Value As String)
            Dim retStr() As String = Value.Split(Convert.ToChar(delim))
            ' Anything other than exactly four fields leaves the record unchanged.
            If retStr.GetUpperBound(0) <> 3 Then Exit Property

            School_No = GenDB.UnPrep_FldS(retStr(0))
            Section_Name = GenDB.UnPrep_FldC(retStr(1))
            Key_Name = GenDB.UnPrep_FldC(retStr(2))
            Key_Value = GenDB.UnPrep_FldC(retStr(3))
        End Set
    End Property

    ''' <summary>
    ''' Only Key_Value is written. The three key fields form the WHERE clause, so changing
    ''' School_No, Section_Name or Key_Name makes the statement address a different row. The
    ''' text starts at SET and names no table.
    ''' </summary>
    Public Function BuildUpdateStatement() As String _
     Implements IdbTable.BuildUpdateStatement
        Dim sb As New Text.StringBuilder

        sb.Append(" Set Key_Value = " & GenDB.Prep_Fld(Key_Value))

        sb.Append(" Where School_No = " & School_No.ToString())
        sb.Append(" And Section_Name = " & GenDB.Prep_Fld(Section_Name))
        sb.Append(" And Key_Name = " & GenDB.Prep_Fld(Key_Name))

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Columns are read by position: 0 School_No, 1 Section_Name, 2 Key_Name, 3 Key_Value. The
    ''' query's column order must match this.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        School_No = GenDB.CatchNullS(dr, 0)
        Section_Name = GenDB.CatchNullC(dr, 1)
        Key_Name = GenDB.CatchNullC(dr, 2)
        Key_Value = GenDB.CatchNullC(dr, 3)
    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        'no sub data associated with this structure
    End Sub
End Class 'IniDatum

''' <summary>
''' Provides Database Access for the Lists table
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Ini_Data
    Inherits GenericDBTable(Of IniDatum)

    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    Public Sub New()
        MyBase.New()

        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, _
                      lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub


    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, _
            ByRef TableName As String, ByRef ObjType As String, _
            ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, _
            ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Ini_Data"
        TableName = "Lists"
        ObjType = "IniDatum"
        DfltSortOrder = "School_No, Section_Name, Key_Name"
        NeedKey = False
        Mirror = False
        IgnoreInvalidRecs = False
    End Sub

    Public Overrides Function AssureKeyIsSet(ByRef rec As IniDatum) As Integer
        Return AssureKeyIsSet(rec, 0)
    End Function 'AssureKeyIsSet

    ''' <summary>
    ''' Returns -1 when any part of the three-field key is blank or the school is outside 1 to
    ''' 999, and 0 otherwise. nextKy is not used and no key is generated. School 999 is where
    ''' Get_INI looks for global settings.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As IniDatum, _
            ByVal nextKy As Integer) As Integer
        'key is school#, Section, subsection
        If rec.School_No < 1 OrElse rec.School_No > 999 Then Return -1
        If rec.Section_Name.Trim.Length = 0 Then Return -1
        If rec.Key_Name.Trim.Length = 0 Then Return -1

        Return 0
    End Function 'AssureKeyIsSet

    ''' <summary>
    ''' An empty string means no delete statement is produced for this table.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        'the key is comprised of three fields.
        'it is unlikely we will never be deleting ini_info.
        Return "" 'BuildDeleteStatement
    End Function 'BuildDeleteStatement


    Public Overloads Function Count() As Integer
        Return MyBase.Count()
    End Function 'RecordCount

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, _
                            ByRef rec As IniDatum)
        'no sub data - no op
    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, _
                            ByRef rec As IniDatum)
        'no sub data - no op
    End Sub

    'Retrieves all of the INI settings for the specified section/sub-
    'section.  Does NOT populate the accessor class at this point.
    '
    'Returns '0' for no records found, and '1' for at least one record loaded.
    Public Function Get_INI(ByVal dbtyp As Short, _
            ByVal Section As String) As Integer
        Dim tmp As String = ""
        Return Get_INI(dbtyp, Section, tmp)
    End Function

    ''' <summary>
    ''' Retrieves the requested settings.
    ''' </summary>
    ''' <param name="dbtyp">School-specific or Global settings</param>
    ''' <param name="Section">designated section name</param>
    ''' <param name="key">the specific key name. This may be left blank 
    ''' (or can be omitted) - in which case, all subkeys are retrieved.</param>
    ''' <returns>0=No records found
    ''' 1=records were retrieved.</returns>
    ''' <remarks></remarks>
    Public Function Get_INI(ByVal dbtyp As Short, _
            ByVal Section As String, ByRef key As String) As Integer
        Dim sWhere, sWhere1 As String
        ' dbtyp 1 reads the current school's settings and 2 reads the global ones under school
        ' 999. Any other value returns 0 before Clear, so the collection keeps whatever it
        ' already held.
        If dbtyp = DBTypes.MSAccess Then
            sWhere = "School_No = " & StartDB.DB_Access.School_No.ToString()
        ElseIf dbtyp = DBTypes.SQLServer Then
            sWhere = "School_No = 999"
        Else
            Return 0
        End If

        'get the section.
        sWhere1 = sWhere & " And Section_Name = " & _
                  GenDB.Prep_Fld(Section.Trim(), GenDB.Fld_Type.LengthVarChar)

        'add the key_name, if specified.
        If key.Trim.Length > 0 Then
            sWhere1 = sWhere1 & " AND Key_Name = " & _
                    GenDB.Prep_Fld(key.Trim(), GenDB.Fld_Type.LengthVarChar)
        Else
            sWhere1 = sWhere1 & ""
        End If

        ' Clear runs before loading so rows from an earlier call are never mixed into this
        ' result.
        Clear()
        Dim recs As Integer = Load_col(sWhere1, dbtyp)
        'Notes: 
        'Since these settings are probably being retrieved from SQL, 
        '  it is important to remember that this command must be run in a
        '  synchronous environment.
        If recs = 0 AndAlso dbtyp = DBTypes.MSAccess Then
            'didn't find it... does the global file have one?
            'if so, grab that, instead.
            sWhere1 = sWhere1.Replace(sWhere, "School_No = 999")
            recs = Load_col(sWhere1, DBTypes.SQLServer)
        End If

        ' This is whatever Load_col reported for the last load tried, which is the global one
        ' when the fallback ran.
        Return recs
    End Function 'Get_INI

    ''' <summary>
    ''' Simple Check to assure the records is valid
    ''' </summary>
    ''' <param name="rec"></param>
    ''' <returns>True / False</returns>
    ''' <remarks></remarks>
    Public Overrides Function RecordIsValid(ByRef rec As IniDatum) As Boolean
        ' Accepts the same 1 to 999 school range as AssureKeyIsSet.
        If rec.School_No <= 0 OrElse rec.School_No >= 1000 Then Return False
        If rec.Section_Name.Trim.Length = 0 Then Return False
        If rec.Key_Name.Trim.Length = 0 Then Return False

        Return True
    End Function 'RecordIsValid

    Public Overrides Sub WhenConnDropped(ByRef rec As IniDatum)
        'No reports attached via sharing class.
    End Sub 'WhenConnDropped

End Class 'Ini_Data
