' Holds one row of the TablesUpdated table: which student, which table name, when, and the
' initials, SQL login, computer name and notes of that change. Each property setter trims its text
' and cuts it to a fixed length, so values loaded by FillSQL, parsed by the Text setter or
' assigned in code all meet the same limits. The Text property turns the seven fields into one
' delimited string and parses such a string back. BuildUpdateStatement and FillSQL are this row's
' part of the IdbTable contract used by the collection class.
Option Compare Text

Imports System.Text
Imports System.Data.SqlClient

Public Class TableUpdated
    Implements IdbTable

    ''' <summary>
    ''' -1 means no student has been assigned yet.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclTableName As String = ""
    ''' <summary>
    ''' A new object is stamped with the moment it was constructed, not the moment it is saved.
    ''' </summary>
    Private lclUpdatedOn As Date = Date.Now
    Private lclInitials As String = ""
    Private lclSQL_Login As String = ""
    Private lclComputerName As String = ""
    Private lclNotes As String = ""

    Public Property ComputerName() As String
        Get
            Return lclComputerName
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclComputerName = ""
            Else
                Value = Value.Trim()
                ' Text is trimmed before it is measured, so padding does not count toward the
                ' 32-character limit.
                If Value.Length > 32 Then
                    Value = Value.Substring(0, 32)
                End If

                lclComputerName = Value
            End If

        End Set
    End Property

    Public Property Initials() As String
        Get
            Return lclInitials
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclInitials = ""
            Else
                Value = Value.Trim()
                ' A value such as " ABCD" is trimmed to "ABCD" and then cut to "ABC".
                If Value.Length > 3 Then
                    Value = Value.Substring(0, 3)
                End If

                lclInitials = Value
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
                ' Notes longer than 250 characters lose everything after the 250th.
                If Value.Length > 250 Then
                    Value = Value.Substring(0, 250)
                End If

                lclNotes = Value
            End If

        End Set
    End Property

    Public Property SQL_Login() As String
        Get
            Return lclSQL_Login
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclSQL_Login = ""
            Else
                Value = Value.Trim()
                If Value.Length > 32 Then
                    Value = Value.Substring(0, 32)
                End If

                lclSQL_Login = Value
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

    Public Property TableName() As String
        Get
            Return lclTableName
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclTableName = ""
            Else
                Value = Value.Trim()
                If Value.Length > 32 Then
                    Value = Value.Substring(0, 32)
                End If

                lclTableName = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter writes the fields in the same order that the setter and FillSQL read them: key,
    ''' table name, date, initials, login, computer and notes.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim lbl, DSep As String

            Dim StrBldr As New StringBuilder
            ' Only a comma gets a trailing space, so the output reads "1, Meds, ..." while any
            ' other delimiter is used bare.
            If delim = "," Then
                DSep = delim & " "
            Else
                DSep = delim
            End If
            StrBldr.Append(Prep_Fld(Student_Key))
            StrBldr.Append(DSep & Prep_Fld(TableName))
            ' The escaped slashes are literal, so the date part always uses "/" whatever the
            ' culture's date separator is, with milliseconds after a colon, for example
            ' 21:05:03:007.
            lbl = String.Format("{0:yyyy\/MM\/dd HH:mm:ss:fff}", UpdatedOn)
            StrBldr.Append(DSep & "'" & lbl & "'")
            StrBldr.Append(DSep & Prep_Fld(Initials))
            StrBldr.Append(DSep & Prep_Fld(SQL_Login))
            StrBldr.Append(DSep & Prep_Fld(ComputerName))
            StrBldr.Append(DSep & Prep_Fld(Notes))

            Return StrBldr.ToString
        End Get
        Set(ByVal Value As String)                                                 'Set the Fld values from a string
            ' delim must be exactly one character, because Convert.ToChar throws on a longer
            ' string. The limit of 7 puts everything after the sixth delimiter into the last
            ' element, so Notes may itself contain the delimiter.
            Dim Dlm_Flds() As String = Value.Split(New Char() {System.Convert.ToChar(delim)}, 7)
            '(#, #, '''yyyy-MM-dd hh:mm:ss:nnn''', sss, '''ccc'''))
            If Dlm_Flds.GetUpperBound(0) = 6 Then
                Student_Key = UnPrep_FldI(Dlm_Flds(0))
                TableName = UnPrep_FldC(Dlm_Flds(1))
                UpdatedOn = UnPrep_FldD(Dlm_Flds(2))
                Initials = UnPrep_FldC(Dlm_Flds(3))
                SQL_Login = UnPrep_FldC(Dlm_Flds(4))
                ComputerName = UnPrep_FldC(Dlm_Flds(5))
                Notes = UnPrep_FldC(Dlm_Flds(6))
            End If
        End Set
    End Property

    Public Property UpdatedOn() As Date
        Get
            Return lclUpdatedOn
        End Get

        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclUpdatedOn = Date.Now
            Else
                lclUpdatedOn = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The result begins at the SET clause and has no UPDATE keyword or table name. Only the login,
    ''' computer and notes columns are changed.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim StrBldr As New StringBuilder

        StrBldr.Append(" Set SQL_Login = " & Prep_Fld(SQL_Login))
        StrBldr.Append(", ComputerName = " & Prep_Fld(ComputerName))
        StrBldr.Append(", Notes = " & Prep_Fld(Notes))

        ' The row is found by the four key columns, so changing TableName, UpdatedOn or Initials
        ' in memory makes this statement miss the stored row.
        StrBldr.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        StrBldr.Append(" AND TableName = " & Prep_Fld(TableName))
        StrBldr.Append(" AND UpdatedOn = " & Prep_Fld(UpdatedOn, True))
        StrBldr.Append(" AND Initials = " & Prep_Fld(Initials))

        Return StrBldr.ToString
    End Function

    ''' <summary>
    ''' Columns are read by position 0 to 6, so the query's column order must match this order. The
    ''' values go through the property setters, so stored text longer than the limits is cut.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        'Fill the local values with data from the current SQL row.
        Student_Key = CatchNullI(dr, 0)
        TableName = CatchNullC(dr, 1)
        UpdatedOn = CatchNullD(dr, 2)
        Initials = CatchNullC(dr, 3)
        SQL_Login = CatchNullC(dr, 4)
        ComputerName = CatchNullC(dr, 5)
        Notes = CatchNullC(dr, 6)

    End Sub

    ''' <summary>
    ''' Nothing to load, so callers can invoke it without effect.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        'No sub-tables.
    End Sub
End Class
