Option Compare Text

Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Collection of TableUpdated log rows. It also holds the Initials, SQL_Login and ComputerName
''' that Cre8Rec stamps onto each new record, so set those before creating records.
''' </summary>
Public Class TablesUpdated
    Inherits GenericDBTable(Of TableUpdated)

    Private rethrow As Boolean

    Private lclClsName, lclTableName, lclObjType, lclDfltSortOrder As String
    Private lclNeedKey, lclMirror, lclIgnoreInvalidRecs As Boolean
    Private lclInitials As String = ""
    Private lclSQL_Login As String = ""
    Private lclComputerName As String = ""

    ''' <summary>
    ''' InitLocalVars fills the lcl fields by reference here. lclTableName and lclClsName are
    ''' used in every SQL statement and error message built later.
    ''' </summary>
    Public Sub New()                     ' Constructor
        'Superclass(GenericDBTable) provides the base constuctor for this class.
        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey,
               lclMirror, lclIgnoreInvalidRecs)

    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                                       ByRef ObjType As String, ByRef DfltSortOrder As String,
                                       ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                       ByRef IgnoreInvalidRecs As Boolean)
        'Set the values that describe this table.
        ClsName = "TablesUpdated"
        TableName = "TablesUpdated"
        ObjType = "TableUpdated"
        DfltSortOrder = "Student_Key, TableName, UpdatedOn, Initials"
        ' No key is generated for this table. Both AssureKeyIsSet overloads return -1 and
        ' leave the record unchanged.
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

    Public Property ComputerName() As String
        Get
            Return lclComputerName
        End Get

        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclComputerName = ""
            Else
                Value = Value.Trim()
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
                If Value.Length > 3 Then
                    Value = Value.Substring(0, 3)
                End If

                lclInitials = Value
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

    Public Overrides Function AssureKeyIsSet(ByRef rec As TableUpdated) As Integer
        'This table has no generated key.
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As TableUpdated, nextKy As Integer) As Integer
        'This table has no generated key.
        Return -1
    End Function

    Public Overrides Function BuildDeleteStatement(Ky As Integer) _
                           As String
        Dim DltStmt As New StringBuilder

        ' With an empty collection and Ky above 0, only that student's rows whose TableName is
        ' 'NoTable' are matched. With Ky of 0 or less the result is an empty string.
        If Count() = 0 Then
            'Delete the child records with the same key value.
            If Ky > 0 Then
                DltStmt.Append("Delete From " & lclTableName)
                DltStmt.Append(" Where Student_Key = " & Ky.ToString)
                DltStmt.Append(" And TableName = " & "'NoTable'")
            End If
        Else              'Delete the child records that are in the collection.
            'Assume that:
            'All items in the collection have the same parent key values, and
            'that the 1st mbr field is the parent key.
            DltStmt.Append("Delete From " & lclTableName)
            ' Every item is assumed to share the first item's Student_Key. The Student_Key of
            ' the other items is ignored.
            DltStmt.Append(" Where Student_Key = " & Me.Item(0).Student_Key.ToString)
            DltStmt.Append(" And (")
            For Ix As Integer = 0 To Me.Count - 1
                If Ix > 0 Then
                    DltStmt.Append(" OR ")
                End If

                ' Unlike Teachers, this deletes the rows that are in the collection. Each item
                ' adds one bracketed group on TableName, UpdatedOn and Initials, and the
                ' groups are joined by OR. For example, two items give "Where Student_Key = 7
                ' And ((...) OR (...))".
                DltStmt.Append("(TableName = " & Prep_Fld(Me.Item(Ix).TableName))
                DltStmt.Append(" And UpdatedOn = " & Prep_Fld(Me.Item(Ix).UpdatedOn, True))
                DltStmt.Append(" And Initials = " & Prep_Fld(Me.Item(Ix).Initials) & ")")

            Next
            DltStmt.Append(")")
        End If

        Return DltStmt.ToString
    End Function

    Public Shared Function Copy(ByRef md As TableUpdated) _
                                      As TableUpdated
        'Create a new object with local values identical to the
        'current one.
        Dim newRec As New TableUpdated

        'Copy the values to the new class.
        With newRec
            .Student_Key = md.Student_Key
            .TableName = md.TableName
            .UpdatedOn = md.UpdatedOn
            .Initials = md.Initials
            .SQL_Login = md.SQL_Login
            .ComputerName = md.ComputerName
            .Notes = md.Notes

        End With

        Return newRec

    End Function

    Public Function Count() As Integer
        'Return a count of records in this collection
        Count = MyBase.Count()
    End Function

    ''' <summary>
    ''' UpdatedOn is stamped with the current time. Initials, SQL_Login and ComputerName come
    ''' from this collection's properties and pass through the record's own trim and length
    ''' rules.
    ''' </summary>
    Public Function Cre8Rec(studKy As Integer, tblNam As String,
                            nots As String) As TableUpdated
        'Put the values into a new Student_Key record
        'and return it.
        ' Without initials of its own, the entry takes those of the nurse who logged in.
        Return New TableUpdated With {.Student_Key = studKy,
                                      .TableName = tblNam,
                                      .UpdatedOn = Date.Now,
                                      .Initials = If(lclInitials.Length > 0 OrElse StartDB.NA_Globals Is Nothing, lclInitials, StartDB.NA_Globals.NursesInitials),
                                      .SQL_Login = lclSQL_Login,
                                      .ComputerName = lclComputerName,
                                      .Notes = nots}
    End Function

    Public Sub DB_Delete(ByVal dbtyp As Short,
                         ByVal Student_ky As Integer)
        'Run a SQL command to delete all rows for one Student Key.
        Call DB_Delete(dbtyp, Student_ky, "")
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short,
                         ByVal Student_ky As Integer,
                         ByVal TblNam As String)
        'Run a SQL command to delete rows for one Student Key & table name.
        'If TblNam is blank, all rows for Student_ky are deleted.
        Dim SQLcmd As String
        Dim DBtypeToUse As Short
        Dim rc As Integer = 0

        Try
            ' A dbtyp of -1 selects the global DBType.
            If dbtyp = -1 Then
                DBtypeToUse = StartDB.NA_Globals.DBType
            Else
                DBtypeToUse = dbtyp
            End If

            SQLcmd = "DELETE FROM " & lclTableName
            SQLcmd += " WHERE Student_Key = " & Student_ky.ToString
            ' A blank or all-space TblNam drops the table filter, so every row for the student
            ' is deleted.
            If TblNam.Trim.Length > 0 Then
                SQLcmd += " AND TableName = " & Prep_Fld(TblNam)
            End If
            StartDB.DB_Access.Run_SQL_Cmd(DBtypeToUse, SQLcmd, rc)
        Catch ex As Exception
            ' When HandleError returns False the exception is swallowed, and the caller gets
            ' no sign that the delete failed.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.logAndMessage, 235154,
                        "Error deleting records from database.", ex,
                        "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw                'Log & show this error.
        End Try
    End Sub

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short,
                                        ByRef rec As TableUpdated)
        'Do DB_Add procedures for all sub-tables of a record.
    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short,
                                   ByRef rec As TableUpdated)
        'Do DB_Update procedures for all sub-tables of a record.
    End Sub

    Public Function Get_Index(studKey As Integer, tblNam As String,
                              inits As String) As Integer
        'Return the index of the record for these key values.
        'If not found, return -1
        For ix As Integer = 0 To Count() - 1
            ' Under Option Compare Text the TableName and Initials comparisons ignore case.
            ' UpdatedOn is not compared, so the first of several rows that differ only in time
            ' is returned.
            If studKey = Item(ix).Student_Key Then
                If tblNam = Item(ix).TableName Then
                    If inits = Item(ix).Initials Then Return ix
                End If
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' #1/1/2010# is below the cutoff tested in the full overload, so the overloads that pass
    ''' it apply no date filter.
    ''' </summary>
    Public Function Get_Records(student_ky As Integer) As Integer
        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Return Get_Records(student_ky, "", #1/1/2010#, "", -1)
    End Function

    Public Function Get_Records(student_ky As Integer, tblNam As String) As Integer
        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Return Get_Records(student_ky, tblNam, #1/1/2010#, "", -1)
    End Function

    Public Function Get_Records(ByVal student_ky As Integer, tblNam As String,
                                ByVal datTim_GT As Date) As Integer

        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Return Get_Records(student_ky, tblNam, datTim_GT, "", -1)
    End Function

    Public Function Get_Records(ByVal student_ky As Integer, tblNam As String,
                                ByVal datTim_GT As Date, inits As String) As Integer

        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Return Get_Records(student_ky, tblNam, datTim_GT, inits, -1)
    End Function

    Public Function Get_Records(ByVal student_ky As Integer, tblNam As String,
        datTim_GT As Date, inits As String, ByVal dbtyp As Short) As Integer

        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Dim MyWhere As String

        'Always erase the current table contents before reiniting.
        Clear()

        ' The collection was already cleared above, so a failed or empty load leaves it empty.
        ' A dbtyp of -1 is replaced by the global DBType.
        If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType

        'Create a filter for the SQL query.
        MyWhere = "Student_Key = " & student_ky.ToString
        If tblNam.Trim.Length > 0 Then
            ' The filter values are passed with 32 and 3, the same limits the record
            ' properties cut TableName and Initials to.
            MyWhere += " AND TableName = " & Prep_Fld(tblNam, 32)
        End If

        ' A datTim_GT on or before the cutoff adds no date filter. The comparison is >=, so a
        ' row stamped exactly at datTim_GT is included.
        If datTim_GT > #1/1/2016# Then
            MyWhere += " AND UpdatedOn >= " & Prep_Fld(datTim_GT, True)
        End If

        If inits.Trim.Length > 0 Then
            MyWhere += " AND Initials = " & Prep_Fld(inits, 3)
        End If

        Return Load_col(MyWhere, dbtyp)

    End Function

    ''' <summary>
    ''' A record is valid only with a positive student key, a non-blank table name and initials,
    ''' and an UpdatedOn no earlier than the cutoff literal also used in Get_Records.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As TableUpdated) As Boolean
        'Return a boolean indicating whether or not the record "IsValid".
        Return (rec.Student_Key > 0 AndAlso rec.TableName.Trim.Length > 0 _
                AndAlso rec.UpdatedOn >= #1/1/2016# _
                AndAlso rec.Initials.Trim.Length > 0)

    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As TableUpdated)
        'There are no "global" parent tables, so when a connection is dropped
        'there isn't anything to re-query here.
        'This is just here to satisfy the MustOverride requirement.
    End Sub

End Class
