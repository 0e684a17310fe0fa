' Holds one teacher row: the school number, key, name parts, two grades, building and notes, plus
' a ContLinks collection of linked contacts. Each string setter trims its value and cuts it to a
' column length. The numeric setters fall back to defaults of -1, -9 or the current school number.
' FillSQL loads the nine columns by position. GetSubData then fills Contax using Teacher_Key, so
' it must run after the key is known. Text and BuildUpdateStatement cover only the nine columns
' and never the links.
Option Compare Text
Option Strict On

Imports System.Text
Imports System.Data.SqlClient

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Teacher
    Implements IdbTable

    ''' <summary>
    ''' Taken from StartDB at construction, so a new Teacher belongs to the current school unless it
    ''' is overwritten.
    ''' </summary>
    Private lclSchool_No As Short = StartDB.School_Number
    Private lclTeacher_Key As Integer = -1
    Private lclLast_Name As String = ""
    Private lclFirst_Name As String = ""
    Private lclMiddle_Initial As String = ""
    ''' <summary>
    ''' -9 is the starting value for both grades until a value is assigned or loaded.
    ''' </summary>
    Private lclGrade As Short = -9
    Private lclGrade_too As Short = -9
    Private lclBuilding As String = ""
    Private lclNotes As String = ""
    ''' <summary>
    ''' Public and created with the object, so Contax is never Nothing on a new Teacher. Copy
    ''' replaces it with the result of Contax.Copy().
    ''' </summary>
    Public Contax As New ContLinks

    Public Property Building() As String
        Get
            Return lclBuilding
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclBuilding = ""
            Else
                Value = Value.Trim()
                ' A building name longer than 40 characters after trimming is cut to 40.
                If Value.Length > 40 Then
                    Value = Value.Substring(0, 40)
                End If

                lclBuilding = Value
            End If

        End Set
    End Property

    Public Property First_Name() As String
        Get
            Return lclFirst_Name
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclFirst_Name = ""
            Else
                Value = Value.Trim()
                If Value.Length > 16 Then
                    Value = Value.Substring(0, 16)
                End If

                lclFirst_Name = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Passes False to Bld_Name, which is also the form ToString shows.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Return Me.FullName(False)
        End Get
    End Property

    ''' <summary>
    ''' The name is rebuilt on every read from the three stored parts, so it follows any later
    ''' change to them.
    ''' </summary>
    Public ReadOnly Property FullName(ByVal FirstNameFirst As Boolean) As String
        Get
            Return Bld_Name(Me.Last_Name, Me.First_Name, Me.Middle_Initial, FirstNameFirst)
        End Get
    End Property


    Public Property Grade() As Short
        Get
            Return lclGrade
        End Get

        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclGrade = -9
            Else
                lclGrade = Value
            End If

        End Set
    End Property

    Public Property Grade_too() As Short
        Get
            Return lclGrade_too
        End Get

        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclGrade_too = -9
            Else
                lclGrade_too = Value
            End If

        End Set
    End Property

    Public Property Last_Name() As String
        Get
            Return lclLast_Name
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclLast_Name = ""
            Else
                Value = Value.Trim()
                If Value.Length > 20 Then
                    Value = Value.Substring(0, 20)
                End If

                lclLast_Name = Value
            End If

        End Set
    End Property

    Public Property Middle_Initial() As String
        Get
            Return lclMiddle_Initial
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclMiddle_Initial = ""
            Else
                Value = Value.Trim()
                ' Only one character is kept, so "Jo" becomes "J".
                If Value.Length > 1 Then
                    Value = Value.Substring(0, 1)
                End If

                lclMiddle_Initial = Value
            End If

        End Set
    End Property

    Public Property Notes() As String
        Get
            Return lclNotes
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclNotes = ""
            Else
                Value = Value.Trim()
                ' Notes are cut to 2048 characters.
                If Value.Length > 2048 Then
                    Value = Value.Substring(0, 2048)
                End If

                lclNotes = Value
            End If

        End Set
    End Property

    Public Property School_No() As Short
        Get
            Return lclSchool_No
        End Get

        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclSchool_No = StartDB.School_Number
            Else
                lclSchool_No = Value
            End If

        End Set
    End Property

    Public Property Teacher_Key() As Integer
        Get
            Return lclTeacher_Key
        End Get

        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclTeacher_Key = -1
            Else
                lclTeacher_Key = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter writes the fields in column order, with ", " after a comma delimiter and the bare
    ''' delimiter otherwise. Contax is not included.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim DSep As String

            Dim StrBldr As New StringBuilder
            If delim = "," Then
                DSep = delim & " "
            Else
                DSep = delim
            End If
            StrBldr.Append(Prep_Fld(School_No))
            StrBldr.Append(DSep & Prep_Fld(Teacher_Key))
            StrBldr.Append(DSep & Prep_Fld(Last_Name))
            StrBldr.Append(DSep & Prep_Fld(First_Name))
            StrBldr.Append(DSep & Prep_Fld(Middle_Initial))
            StrBldr.Append(DSep & Prep_Fld(Grade))
            StrBldr.Append(DSep & Prep_Fld(Grade_too))
            StrBldr.Append(DSep & Prep_Fld(Building))
            StrBldr.Append(DSep & Prep_Fld(Notes))

            Return StrBldr.ToString
        End Get
        Set(ByVal Value As String)                                                 'Set values in the class variables from a string
            ' There is no split limit, so a delimiter inside any field, Notes included, produces
            ' extra parts.
            Dim Dlm_Flds() As String = Value.Split(System.Convert.ToChar(delim))

            ' Only exactly nine parts are accepted. For example, with delimiter "," and Notes
            ' "a,b", the split gives ten parts, the upper bound is 9, and no field is changed.
            If Dlm_Flds.GetUpperBound(0) = 8 Then
                School_No = UnPrep_FldS(Dlm_Flds(0))
                Teacher_Key = UnPrep_FldI(Dlm_Flds(1))
                Last_Name = UnPrep_FldC(Dlm_Flds(2))
                First_Name = UnPrep_FldC(Dlm_Flds(3))
                Middle_Initial = UnPrep_FldC(Dlm_Flds(4))
                Grade = UnPrep_FldS(Dlm_Flds(5))
                Grade_too = UnPrep_FldS(Dlm_Flds(6))
                Building = UnPrep_FldC(Dlm_Flds(7))
                Notes = UnPrep_FldC(Dlm_Flds(8))

            End If
        End Set
    End Property

    ''' <summary>
    ''' List controls and string concatenation show the teacher as the last-name-first full name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.FullName()
    End Function

    ''' <summary>
    ''' The result starts at SET with no table name. All seven non-key columns are written.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        'Build an SQL Update command to save local values to the table.

        Dim StrBldr As New StringBuilder

        StrBldr.Append(" SET Last_Name = " & Prep_Fld(Last_Name))
        StrBldr.Append(", First_Name = " & Prep_Fld(First_Name))
        StrBldr.Append(", Middle_Initial = " & Prep_Fld(Middle_Initial))
        StrBldr.Append(", Grade = " & Prep_Fld(Grade))
        StrBldr.Append(", Grade_too = " & Prep_Fld(Grade_too))
        StrBldr.Append(", Building = " & Prep_Fld(Building))
        StrBldr.Append(", Notes = " & Prep_Fld(Notes))


        ' School_No and Teacher_Key select the row and are never changed by this statement.
        StrBldr.Append(" WHERE School_No = " & Prep_Fld(School_No))
        StrBldr.Append(" AND Teacher_Key = " & Prep_Fld(Teacher_Key))

        Return StrBldr.ToString
    End Function

    ''' <summary>
    ''' The object initializer runs every property setter, so the copy keeps the same trimmed and
    ''' length-limited values.
    ''' </summary>
    Public Function Copy() As Teacher
        'Create a new object with values identical to the current one.

        Return New Teacher With {.School_No = Me.School_No,
                .Teacher_Key = Me.Teacher_Key,
                .Last_Name = Me.Last_Name,
                .First_Name = Me.First_Name,
                .Middle_Initial = Me.Middle_Initial,
                .Grade = Me.Grade,
                .Grade_too = Me.Grade_too,
                .Building = Me.Building,
                .Notes = Me.Notes,
                .Contax = Me.Contax.Copy()}

    End Function

    ''' <summary>
    ''' Positions 0 to 8 must match the column order of the select. Contax is not touched here.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        'Fill the local values with data from the current SQL row.
        School_No = CatchNullS(dr, 0)
        Teacher_Key = CatchNullI(dr, 1)
        Last_Name = CatchNullC(dr, 2)
        First_Name = CatchNullC(dr, 3)
        Middle_Initial = CatchNullC(dr, 4)
        Grade = CatchNullS(dr, 5)
        Grade_too = CatchNullS(dr, 6)
        Building = CatchNullC(dr, 7)
        Notes = CatchNullC(dr, 8)

    End Sub

    ''' <summary>
    ''' Loads the links whose owner is this Teacher_Key with the type "Teacher". On a new object the
    ''' key is still -1.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        'Get all sub-table(s) for this item.
        Contax.Get_Links(Teacher_Key, "Teacher", dbTyp)
    End Sub
End Class
