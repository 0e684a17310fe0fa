Option Compare Text

Imports System.Text

''' <summary>
''' Hidden from COM even when the assembly is COM-visible, so COM clients can neither see nor create
''' this row type.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class NA_User
    Implements IdbTable

    ''' <summary>
    ''' The fields hold one user row; School_No together with Initials is the key that
    ''' BuildUpdateStatement puts in its WHERE clause.
    ''' </summary>
    Private lclSchool_No As Short
    Private lclInitials As String
    Private lclDateAdded As Date
    Private lclUser_Name As String
    Private lclAccess_Level As String
    Private lclPassword As String
    Private lclPswdChangeDate As Date
    Private lclPosition As String

    Sub New()
        ' -1 and 1/1/1900 are the same "no value" markers the null branches of the setters use, so
        ' a fresh instance and a row read with nulls hold the same values.
        lclSchool_No = -1
        lclInitials = ""
        lclDateAdded = #1/1/1900#
        lclUser_Name = ""
        lclAccess_Level = ""
        lclPassword = ""
        lclPswdChangeDate = #1/1/1900#
        lclPosition = ""
    End Sub

    ''' <summary>
    ''' Writes go straight to the fields, so inits and usrName skip the trimming and length caps
    ''' that the property setters apply.
    ''' </summary>
    Sub New(ByVal schlno As Short, inits As String, usrName As String)
        lclSchool_No = schlno
        lclInitials = inits
        lclDateAdded = #1/1/1900#
        lclUser_Name = usrName
        lclAccess_Level = ""
        lclPassword = ""
        lclPswdChangeDate = #1/1/1900#
        lclPosition = ""
    End Sub

    Public Property Access_Level As String
        Get
            Return lclAccess_Level
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAccess_Level = ""
            Else
                ' Trims first, then silently cuts anything past 2000 characters instead of
                ' rejecting it.
                value = value.Trim
                If value.Length > 2000 Then
                    value = value.Substring(0, 2000)
                End If
                lclAccess_Level = value
            End If
        End Set
    End Property

    Public Property DateAdded As Date
        Get
            Return lclDateAdded
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclDateAdded = #1/1/1900#
            Else
                lclDateAdded = value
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
                ' For example " ABCD " trims to "ABCD" and is then cut to "ABC".
                If value.Length > 3 Then
                    value = value.Substring(0, 3)
                End If
                lclInitials = value
            End If
        End Set
    End Property

    Public Property Password As String
        Get
            Return lclPassword
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclPassword = ""
            Else
                value = value.Trim
                ' Cut to 16 characters after trimming, so two values that differ only after the
                ' 16th character end up stored the same.
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclPassword = value
            End If
        End Set
    End Property

    Public Property Position As String
        Get
            Return lclPosition
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclPosition = ""
            Else
                value = value.Trim
                ' Position is trimmed and capped at 40 characters.
                If value.Length > 40 Then
                    value = value.Substring(0, 40)
                End If
                lclPosition = value
            End If
        End Set
    End Property

    Public Property PswdChangeDate As Date
        Get
            Return lclPswdChangeDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclPswdChangeDate = #1/1/1900#
            Else
                lclPswdChangeDate = value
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

    Public Property Text(ByVal delim As String) As String
        Get
            Dim retStr As New StringBuilder
            ' A comma delimiter is followed by a space and any other delimiter is used bare, so
            ' "," gives "a, b" while "|" gives "a|b".
            Dim dlmtr = If(delim = ",", delim & " ", delim)

            ' This field order is the order the setter reads back, and it matches the reader
            ' columns FillSQL expects.
            retStr.Append(Prep_Fld(School_No))
            retStr.Append(dlmtr & Prep_Fld(Initials))
            retStr.Append(dlmtr & Prep_Fld(DateAdded))
            retStr.Append(dlmtr & Prep_Fld(User_Name))
            retStr.Append(dlmtr & Prep_Fld(Access_Level))
            retStr.Append(dlmtr & Prep_Fld(Password))
            retStr.Append(dlmtr & Prep_Fld(PswdChangeDate))
            retStr.Append(dlmtr & Prep_Fld(Position))

            Return retStr.ToString
        End Get
        Set(NewData As String)
            ' Convert.ToChar needs delim to be exactly one character, otherwise it throws; the
            ' split is on that one character, so ", " output from the getter leaves a leading
            ' space on every piece after the first.
            Dim arry = NewData.Split(Convert.ToChar(delim))
            Dim limit = arry.GetUpperBound(0)
            ' Accepts 7 fields, in which case Position becomes empty, or 8 fields; any other
            ' count, e.g. 9 pieces with an upper bound of 8, leaves every property unchanged and
            ' raises no error.
            If limit = 6 OrElse limit = 7 Then
                School_No = UnPrep_FldS(arry(0))
                Initials = UnPrep_FldC(arry(1))
                DateAdded = UnPrep_FldD(arry(2))
                User_Name = UnPrep_FldC(arry(3))
                Access_Level = UnPrep_FldC(arry(4))
                Password = UnPrep_FldC(arry(5))
                PswdChangeDate = UnPrep_FldD(arry(6))
                If limit > 6 Then
                    Position = UnPrep_FldC(arry(7))
                Else
                    Position = ""
                End If
            End If
        End Set
    End Property

    Public Property User_Name As String
        Get
            Return lclUser_Name
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclUser_Name = ""
            Else
                value = value.Trim
                ' User_Name is trimmed and capped at 50 characters.
                If value.Length > 50 Then
                    value = value.Substring(0, 50)
                End If
                lclUser_Name = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the " SET ... WHERE ..." part, so the caller must prefix the UPDATE and table
    ''' name. School_No and Initials appear only in WHERE, so changing them on this object points
    ''' the statement at a different row rather than renaming this one.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sSql As New StringBuilder
        sSql.Append(" SET DateAdded = " & Prep_Fld(DateAdded))
        sSql.Append(", User_Name = " & Prep_Fld(User_Name))
        sSql.Append(", Access_Level = " & Prep_Fld(Access_Level))
        sSql.Append(", Password = " & Prep_Fld(Password))
        sSql.Append(", PswdChangeDate = " & Prep_Fld(PswdChangeDate))
        sSql.Append(", Position = " & Prep_Fld(Position))
        sSql.Append(" WHERE School_No = " & Prep_Fld(School_No))
        sSql.Append(" AND Initials = " & Prep_Fld(Initials))

        Return sSql.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        ' The reader columns must arrive in this order, 0 through 7; a SELECT that lists them
        ' differently fills the wrong properties.
        School_No = CatchNullS(dr, 0)
        Initials = CatchNullC(dr, 1)
        DateAdded = CatchNullD(dr, 2)
        User_Name = CatchNullC(dr, 3)
        Access_Level = CatchNullC(dr, 4)
        Password = CatchNullC(dr, 5)
        PswdChangeDate = CatchNullD(dr, 6)
        Position = CatchNullC(dr, 7)
    End Sub

    ''' <summary>
    ''' The body is empty, so calling this through IdbTable loads nothing for a user.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

    Public Function hasSameAccessLevel(accLvl As String) As Boolean

        ' Under Option Compare Text this = ignores case, so "admin" and "Admin" count as the same
        ' level before any stripping is tried.
        If accLvl = Access_Level Then
            Return True
        Else
            ' To handle removing PDA access for chromebook users.
            Dim found = accLvl.ToUpper.IndexOf("PDA", StringComparison.InvariantCultureIgnoreCase)
            ' IndexOf gives the first position of "PDA", and everything from there on is dropped,
            ' e.g. "Teacher PDA Sync" becomes "Teacher".
            If found > -1 Then
                accLvl = accLvl.Substring(0, found).Trim
            Else
                accLvl = accLvl.Trim
            End If
            ' The same stripping is applied to a copy, so the stored Access_Level itself is not
            ' changed.
            Dim AccssLvl = Access_Level
            found = AccssLvl.ToUpper.IndexOf("PDA", StringComparison.InvariantCultureIgnoreCase)
            If found > -1 Then
                AccssLvl = AccssLvl.Substring(0, found).Trim
            Else
                AccssLvl = AccssLvl.Trim
            End If
            If accLvl = AccssLvl Then
                Return True
            ElseIf accLvl.Length < 10 OrElse AccssLvl.Length < 10 Then
                Return False
            End If

            ' The check below is for a special case where a text string is inserted for [SSPRegs1] in the middle of the string at 
            ' count - 7 characters.
            accLvl = accLvl.Substring(0, accLvl.Length - 8) & accLvl.Substring(accLvl.Length - 7)
            ' Each side drops its single character at index Length - 8 and keeps the rest, e.g.
            ' "ABCDEFGHIJ" (10) becomes "AB" & "DEFGHIJ" = "ABDEFGHIJ", so two levels that differ
            ' only in that position compare equal.
            AccssLvl = AccssLvl.Substring(0, AccssLvl.Length - 8) & AccssLvl.Substring(AccssLvl.Length - 7)
            Return accLvl = AccssLvl
        End If

    End Function

    Public Overrides Function ToString() As String
        ' For example Initials "XYZ" and User_Name "Office" give "XYZ - Office".
        Return Initials & " - " & User_Name
    End Function
End Class

''' <summary>A user's level in one program area, as the program's access list gives it (0 none, 1 view).</summary>
Public Enum AccessPermissions
    ''' <summary>
    ''' Only the value 2 has a name here, so levels 0 and 1 can only be held as unnamed values of
    ''' this enum.
    ''' </summary>
    Update = 2
End Enum
