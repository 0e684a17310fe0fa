' Builds the SQL condition that limits queries to schools, based on the user type and the
' WhichSchool setting (Current, Archived or Both). Each login's Current/Archived/Both choice is
' stored as a Lists row with School_No 999 and a Section_Name of ">" followed by the SQL login ID.
' WhichSchoolType_Get reads that row, and WhichSchoolType_Set updates it or inserts it if it is
' missing. Option Compare Text makes the Select Case string matches case-insensitive, so "current"
' selects the same branch as "Current".
Option Compare Text
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.GenDB
Imports DorvaLor.Share_Rpts
Imports System.Data.SqlClient

<System.Runtime.InteropServices.ComVisible(False)>
Public Class SchoolAccess
    Inherits SchoolList

    ''' <summary>
    ''' With no prefix and need_and False, the result never starts with " And ".
    ''' </summary>
    Public Function SQL_WhichSchool() As String
        Dim lclPrefix As String = ""
        Dim blnAnd As Boolean = False

        SQL_WhichSchool = SQL_WhichSchool(lclPrefix, blnAnd)
    End Function

    Public Function SQL_WhichSchool(prefix As String) As String
        Dim blnAnd As Boolean = False

        SQL_WhichSchool = SQL_WhichSchool(prefix, blnAnd)
    End Function

    ''' <summary>
    ''' prefix is put before each School_No column reference, so passing "s." gives "s.School_No
    ''' &gt; 0". need_and links successive calls: with True, a non-empty result gets " And " in
    ''' front; with False, a non-empty result sets it to True so the next condition added with the
    ''' same flag is joined with And.
    ''' </summary>
    Public Function SQL_WhichSchool(prefix As String, ByRef need_and As Boolean) As String

        Select Case CurrentUser
            ' Administrators see every school, whatever the WhichSchool setting.
            Case UserType.Administrator
                SQL_WhichSchool = prefix & "School_No > 0"

            Case UserType.StandAlone
                Select Case NA_Globals.WhichSchool
                    Case "Current"
                        SQL_WhichSchool = SQLStmt_Schools(prefix)
                    Case "Archived"
                        SQL_WhichSchool = prefix & "School_No = 999"
                    Case "Both"
                        SQL_WhichSchool = prefix & "School_No > 0"
                    Case Else
                        SQL_WhichSchool = SQLStmt_Schools(prefix)
                End Select

            Case Else       'We have a  network user
                SQL_WhichSchool = ""
                Select Case NA_Globals.WhichSchool
                    Case "Current"
                        SQL_WhichSchool = SQLStmt_Schools(prefix)
                    Case "Archived"
                        If prefix <> Table_Abbr("Visit_Log") & "." Then
                            SQL_WhichSchool = SQLStmt_Archived(prefix)
                            ' When the archived condition comes back empty, it falls back to
                            ' matching school 999.
                            If SQL_WhichSchool.Length = 0 Then SQL_WhichSchool = prefix & "School_No = 999"
                        Else
                            SQL_WhichSchool = SQLStmt_Schools(prefix)
                        End If
                    Case "Both"
                        If prefix <> Table_Abbr("Visit_Log") & "." Then    ' Entry in visit log reference school 999, but is not an archived record.
                            SQL_WhichSchool = SQLStmt_Schools(prefix)
                            ' Removes ", 999" from the current-school condition so school 999 is
                            ' reached only through the archived clause. For example, "School_No In
                            ' (3, 999)" would become "School_No In (3)".
                            SQL_WhichSchool = SQL_WhichSchool.Replace(", 999", "")
                            Dim Arch_stmt = SQLStmt_Archived(prefix)
                            If Arch_stmt.Length = 0 Then Arch_stmt = prefix & "School_No = 999"
                            ' The outer parentheses keep the Or from mixing with any And clauses
                            ' the caller puts around it, giving "(current Or (archived))".
                            If Arch_stmt.Length > 0 Then SQL_WhichSchool = "(" & SQL_WhichSchool & " Or (" & Arch_stmt & "))"
                        Else
                            SQL_WhichSchool = SQLStmt_Schools(prefix)
                        End If
                    Case Else
                        SQL_WhichSchool = SQLStmt_Schools(prefix)
                End Select
        End Select

        ' Example: with need_and False the caller gets "School_No > 0" and need_and becomes True,
        ' so a second call with the same variable returns " And School_No > 0".
        If SQL_WhichSchool.Length > 0 And need_and Then
            SQL_WhichSchool = " And " & SQL_WhichSchool
        Else
            If SQL_WhichSchool.Length > 0 Then need_and = True
        End If
    End Function

    Public Function WhichSchoolType_Get() As String
        Return WhichSchoolType_Get(SQLID)
    End Function

    ''' <summary>
    ''' Returns "Current" when no login ID can be found, when there is no row, when the stored value
    ''' is blank or unknown, and when an error is logged without being rethrown.
    ''' </summary>
    Public Function WhichSchoolType_Get(lclSQLID As String) As String
        Dim retVal As String = "Current"
        Dim SQLStmt As String
        Dim dtr0 As SqlDataReader = Nothing

        ' In order to keep track of who is choosing what to display, get the 
        ' SQLID from the logged on Connection String
        If lclSQLID.Trim.Length = 0 Then lclSQLID = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
        If lclSQLID.Trim.Length = 0 Then Return retVal

        SQLStmt = "Select Key_Value From Lists (Nolock)"
        ' Single quotes in the login ID are doubled so it stays inside the SQL string literal.
        SQLStmt &= " Where Section_Name = '>" & lclSQLID.Replace("'", "''") & "'"
        SQLStmt &= " And School_No = 999"

        Try
            dtr0 = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQLStmt)
            If dtr0.HasRows Then
                If dtr0.Read Then
                    ' The stored value is trimmed and upper-cased, so " archived " maps to
                    ' "Archived".
                    SQLStmt = drStr(dtr0, "Key_Value").Trim.ToUpper
                    Select Case SQLStmt
                        Case ""             ' Service default - Current Students
                            retVal = "Current"
                        Case "CURRENT"      ' Same as the service default
                            retVal = "Current"
                        Case "ARCHIVED"     ' Audit of Prior year nursing
                            retVal = "Archived"
                        Case "BOTH"         ' Both
                            retVal = "Both"
                        Case Else
                            retVal = "Current"
                    End Select
                End If
            End If
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("SchoolList.WhichSchool_Get: Error = " & ex.Message)

            ' The handler decides whether to rethrow. If it does not, retVal keeps its "Current"
            ' default.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndContinue, 235524,
                                          "There was a problem retrieving the Archived students indicator", ex,
                                          "Please notify Nurse's Aide Support about this error.",
                                          "SchoolList.WhichSchool_Get")
            If rethrow Then Throw
        Finally
            ' Runs on both success and error, so the reader is always closed.
            DB_Access.CloseDataReader(dtr0)
        End Try

        Return retVal
    End Function

    Public Sub WhichSchoolType_Set()
        WhichSchoolType_Set(SQLID)
    End Sub

    ''' <summary>
    ''' Writes this login's choice by updating its Lists row first and inserting the row only if no
    ''' row was changed.
    ''' </summary>
    Public Sub WhichSchoolType_Set(lclSQLID As String)
        Dim SQLStmt As String
        Dim RecsUpdated As Integer
        Dim RecsAffected As Long

        ' Only update the indicator if this is NOT the AllSchools user
        If NA_Globals.IsAdministrator = True Then Exit Sub
        ' In order to keep track of who is choosing what to display, get the 
        ' SQLID from the logged on Connection String
        If lclSQLID.Trim.Length = 0 Then lclSQLID = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
        If lclSQLID.Trim.Length = 0 Then Exit Sub

        Try
            SQLStmt = "Update Lists Set Key_Value = '"
            Dim kv As String
            ' When DfltSchool_No is 999, "Y" is stored instead of the setting. WhichSchoolType_Get
            ' then reads "Y" through Case Else and returns "Current".
            If DfltSchool_No = 999 Then
                kv = "Y"
            Else
                kv = NA_Globals.WhichSchool
            End If
            SQLStmt &= Replace(kv, "'", "''")
            SQLStmt &= "' Where School_No = 999 And Section_Name = '>" & lclSQLID.Replace("'", "''") & "'"
            Call DB_Access.Run_SQL_Cmd(NA_Globals.DBType,
                                        SQLStmt, RecsUpdated, RecsAffected, 2)
            ' Both counters are zero only when no existing row matched. The Insert lists its
            ' values by position in the order School_No, Section_Name, 'ListItem_00', value.
            If RecsUpdated = 0 And RecsAffected = 0 Then
                SQLStmt = "Insert Into Lists Values(999, '>" & lclSQLID.Replace("'", "''") & "', 'ListItem_00', '" & Replace(kv, "'", "''") & "')"
                Call DB_Access.Run_SQL_Cmd(NA_Globals.DBType,
                                        SQLStmt, RecsUpdated, RecsAffected, 2)
            End If
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("SchoolList.WhichSchool_Set: Error = " & ex.Message)
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndContinue, 235525,
                                    "Error updating archived students indicator in Lists table.",
                                    ex, "No remedy is available.",
                                    "SchoolList:WhichSchool_Set")
            ' The error is logged through DB_Access's handler and is rethrown only when that
            ' handler asks for it.
            If rethrow Then Throw
        End Try
    End Sub
End Class
