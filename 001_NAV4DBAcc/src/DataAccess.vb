' Loads, versions, deletes and checks procedure records for a student, and holds and saves school
' rows. Text-mode string comparison makes comparisons in this file ignore case. Procedures fills
' itself through Get_Procs and keeps each procedure as a chain of versions keyed by Proc_No and
' Seq_No. AddChangeRec closes the current version and turns the edited record into the next
' Seq_No, and BuildDeleteStatement removes saved rows that are no longer held in memory. School
' trims and cuts each field to a fixed width, reads a row by column position and round-trips
' through a delimited string, while Schools loads and deletes by School_No; both collections fill
' their table settings through InitLocalVars from their constructors.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)>
Partial Public Class Procedures
    Inherits GenericDBTable(Of Procedure)
    Public Const TblName As String = "PROCS"   'the flag Student.Modified knows this table by

    ''' <summary>
    ''' Holds the result of the error handler, which decides whether a caught exception is thrown
    ''' again.
    ''' </summary>
    Dim rethrow As Boolean
    ''' <summary>
    ''' These private copies are filled by InitLocalVars from the constructor; lclTableName names
    ''' the table in every DELETE built below.
    ''' </summary>
    Dim lclClsName As String
    Dim lclTableName As String
    Dim lclObjType As String
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    Dim lclIgnoreInvalidRecs As Boolean

    Sub New()
        ' The locals are passed ByRef so the override fills them, and the load time starts as the
        ' time of construction.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror,
                      lclIgnoreInvalidRecs)
        lclFetchTime = DateTime.Now()
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
                                       ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                       ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Procedures"
        TableName = "Procedures"
        ObjType = "Procedure"
        ' Sorting by student, then procedure, then version keeps all versions of one procedure
        ' next to each other.
        DfltSortOrder = "Student_Key, Proc_No, Seq_No"
        NeedKey = False
        IgnoreInvalidRecs = True
    End Sub

    Dim lclFetchTime As DateTime '* when table was loaded

    ''' <summary>
    ''' Get_Procs sets this on every load, so it tells when the rows in memory were last read.
    ''' </summary>
    Property FetchTime() As DateTime
        Get
            Return lclFetchTime
        End Get
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclFetchTime = DateTime.Now()
            Else
                lclFetchTime = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns an edited saved record into a new version: a copy of the record as it stands is closed
    ''' and added, and proc itself, changed ByRef, becomes the next Seq_No of the same Proc_No.
    ''' Returns False and changes nothing when proc is still new, since there is no saved version to
    ''' close.
    ''' </summary>
    Function AddChangeRec(ByRef proc As Procedure, nursInits As String) As Boolean
        If proc.IsNew Then Return False

        AddChangeRec = True

        '* need to clone 'proc New' to 'old' so that 'old' can get added
        Dim old As Procedure = Copy(proc)
        ' A ToDate of today or later becomes yesterday; a ToDate already in the past is kept, so
        ' closing never lengthens a version.
        If old.ToDate >= Date.Today Then old.ToDate = Date.Today.AddDays(-1) '* close the old by setting To date to yesterday

        '* will now add the old record, but first it must be marked as New and subsequently updated (set to old)
        Add(old)

        '* at this point the old record has been added but is no longer needed,
        '* prepare 'proc New' for addition
        With proc
            ' With IsNew set and a higher Seq_No, proc stands beside the closed copy as its own
            ' row.
            .IsNew = True
            '* must assign a New Seq_No, start at 1 if this is the first one
            .Seq_No = 1 + MostRecentSeq_No(.Proc_No)
            .ChangeDate = DateTime.Now() '* reset ChangeDate
            .Changed_By = nursInits
            .Doc_Seq_No = 0
        End With
    End Function

    ''' <summary>
    ''' Returns -1 and leaves rec as it is; the key fields come from the caller, as in
    ''' InitializeAndAdd and AddChangeRec.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Procedure) As Integer
        '* uses defaults set in Control
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As Procedure, nextKy As Integer) As Integer
        '* uses defaults set in Control
        Return -1
    End Function

    ''' <summary>
    ''' Builds a DELETE that brings the saved rows of one student in line with the collection. An
    ''' empty collection with Ky above zero deletes every row of student Ky, and with Ky of zero or
    ''' less the result is an empty string.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(Ky As Integer) As String

        Dim sqlcmd As New StringBuilder

        If Count() = 0 Then

            If Ky > 0 Then
                sqlcmd.Append("Delete From " & lclTableName)
                sqlcmd.Append(" Where Student_Key = " & Ky.ToString())
            End If
        Else

            ' Only the first item's Student_Key is used, so all items must belong to the same
            ' student.
            sqlcmd.Append("Delete From " & lclTableName)
            sqlcmd.Append(" Where Student_Key = " & Me(0).Student_Key.ToString())

            ' Keeps each (Proc_No, Seq_No) pair held in memory: with pairs (1,1) and (2,3) for
            ' student 42 the result deletes student 42's rows except those two, the values
            ' formatted by GenDB.Prep_Fld.
            sqlcmd.Append(" And Not (")
            For r = 0 To Count() - 1
                If r > 0 Then sqlcmd.Append(" OR ")
                sqlcmd.Append("(Proc_No = " & GenDB.Prep_Fld(Me(r).Proc_No))
                sqlcmd.Append(" And Seq_No = " & GenDB.Prep_Fld(Me(r).Seq_No) & ")")
            Next
            sqlcmd.Append(")")
        End If

        Return sqlcmd.ToString

    End Function

    ''' <summary>
    ''' Field-by-field copy into a fresh Procedure, so changes to the copy leave the source alone; a
    ''' field added to Procedure must also be added here or it is dropped.
    ''' </summary>
    Public Shared Function Copy(ByRef proc As Procedure) As Procedure
        Copy = New Procedure
        With Copy
            .Student_Key = proc.Student_Key
            .Proc_No = proc.Proc_No
            .Seq_No = proc.Seq_No
            .Time_Of_Day = proc.Time_Of_Day
            .FromDate = proc.FromDate
            .ToDate = proc.ToDate
            .Frequency = proc.Frequency
            .Med_OrdersOnFile = proc.Med_OrdersOnFile
            .Parent_PermOnFile = proc.Parent_PermOnFile
            .SHARS_Reimb = proc.SHARS_Reimb
            .SelfCare = proc.SelfCare
            .Primary_Performer = proc.Primary_Performer
            .Backup_Performer = proc.Backup_Performer
            .Location = proc.Location
            .Supplies_Location = proc.Supplies_Location
            .Latex_Allergy = proc.Latex_Allergy
            .Notes = proc.Notes
            .Changed_By = proc.Changed_By
            .ChangeDate = proc.ChangeDate
            .SubType = proc.SubType

            .TextFld1 = proc.TextFld1
            .TextFld2 = proc.TextFld2
            .TextFld3 = proc.TextFld3
            .TextFld4 = proc.TextFld4
            .TextFld5 = proc.TextFld5
            .TextFld6 = proc.TextFld6
            .TextFld7 = proc.TextFld7

            .BoolFld1 = proc.BoolFld1
            .BoolFld2 = proc.BoolFld2
            .BoolFld3 = proc.BoolFld3
            .Doc_Seq_No = proc.Doc_Seq_No
            ' IsNew is copied as well, so a copy of a saved record is not new.
            .IsNew = proc.IsNew
        End With
    End Function

    ''' <summary>
    ''' Wraps the base count so it can be called as Count() throughout this class.
    ''' </summary>
    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer)
        ' Proc_No -1 skips both key filters, deleting every procedure row of the student.
        DB_Delete(dbtyp, student_ky, -1, 0)
    End Sub

    Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer, Proc_No As Short)
        ' Seq_No -1 deletes every version of the given procedure.
        DB_Delete(dbtyp, student_ky, Proc_No, -1)
    End Sub

    ''' <summary>
    ''' Deletes straight from the database by key, apart from the rows held in memory; dbtyp -1
    ''' selects the program-wide database type.
    ''' </summary>
    Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer, Proc_No As Short,
                            Seq_No As Integer)

        Dim rc As Integer = 0
        Dim db As Short

        Try

            If dbtyp = -1 Then
                db = StartDB.NA_Globals.DBType
            Else
                db = dbtyp
            End If

            Dim delSql As String = "DELETE FROM " & lclTableName
            delSql &= " WHERE Student_Key = " & student_ky.ToString()

            ' The Seq_No filter is added only when a Proc_No above zero is given, so a version
            ' number alone is ignored.
            If Proc_No > 0 Then
                delSql &= " AND Proc_No = " & Proc_No.ToString()
                If Seq_No > -1 Then delSql &= " AND Seq_No = " & Seq_No.ToString()
            End If

            '* no need to delete Orders - handled on entity
            StartDB.DB_Access.Run_SQL_Cmd(db, delSql, rc)

        Catch ex As Exception
            ' The handler is given its own error number and the class and method name; its return
            ' value decides whether the exception is thrown again to the caller.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.TellUser, 235147,
                                                        "Error deleting records from database.", ex,
                                                        "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' A Procedure has no sub-tables, so adding or updating one writes only its own row.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As Procedure)
    End Sub

    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As Procedure)
    End Sub

    ''' <summary>
    ''' Seq_No -1 turns off version matching, so the first row of that procedure is found.
    ''' </summary>
    Function Get_Index(ky As Short) As Integer
        Return Get_Index(ky, -1)
    End Function

    ''' <summary>
    ''' Linear scan returning the index of the first item with a matching Proc_No and, when seqnum
    ''' is zero or more, a matching Seq_No as well; -1 when nothing matches.
    ''' </summary>
    Function Get_Index(ky As Short, seqnum As Integer) As Integer
        Get_Index = -1
        Dim getseq As Boolean = seqnum > -1
        For i = 0 To Count() - 1
            If ky = Me(i).Proc_No Then
                If getseq Then
                    If seqnum = Me(i).Seq_No Then
                        Return i
                    End If
                Else
                    Return i
                End If
            End If
        Next
    End Function

    '** Student_Key is Required
    Overloads Function Get_Procs(student_ky As Integer) As Integer
        ' Proc_No -1 and Seq_No 0 leave only the student filter; dbtyp -1 selects the default
        ' database.
        Return Get_Procs(student_ky, -1, 0, -1)
    End Function

    '** With Proc_No
    Overloads Function Get_Procs(student_ky As Integer, Proc_No As Short) As Integer
        Return Get_Procs(student_ky, Proc_No, 0, -1)
    End Function

    '** Sequence Number
    Overloads Function Get_Procs(student_ky As Integer, Proc_No As Short, Seq_No As Integer) As Integer
        Return Get_Procs(student_ky, Proc_No, Seq_No, -1)
    End Function

    '**********************************************************************************************
    '** Retrieve from the Procedures based on the values assigned to the passed parameters!
    '**
    '** The Get Command will be built based on the following priorities:
    '** 1) Student_Key: MUST HAVE.
    '** 2) Proc_No: Have or Don't Have. If you Have then match this value; Don't Have ignores field.
    '** 3) Seq_No: If Proc_Key is included, you could also include the Sequence Number. Generally not
    '**            included when Matching Proc_No, and you typically DO have values for both when
    '**            attempting to match a specific record.
    '**********************************************************************************************
    Overloads Function Get_Procs(student_ky As Integer, Proc_No As Short, Seq_No As Integer,
                                 dbtyp As Short) As Integer
        ' Clear first, so the collection holds only the rows of this query and not rows from an
        ' earlier load.
        Clear()
        If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType
        Dim sqlcmd As String

        sqlcmd = "Student_Key = " & student_ky.ToString()

        If Proc_No > 0 Then
            sqlcmd &= " AND Proc_No = " & Proc_No.ToString()
            ' Unlike DB_Delete, a Seq_No of 0 here means any version, so only values above zero
            ' filter.
            If Seq_No > 0 Then sqlcmd &= " AND Seq_No = " & Seq_No.ToString()
        End If

        '* update this each time Procedures are pulled - i.e. implement using this object as a true Entity object
        FetchTime = DateTime.Now()

        ' Passes the filter expression and database type to the base loader and returns its
        ' result.
        Return Load_col(sqlcmd, dbtyp)

    End Function

    ''' <summary>
    ''' Makes a blank record for the student, adds it to this collection only and returns it;
    ''' nothing is written to the database here.
    ''' </summary>
    Public Function InitializeAndAdd(studKey As Integer, inits As String) As Procedure
        '* Create a new, blank record in Me - not linked to the database

        InitializeAndAdd = New Procedure
        With InitializeAndAdd
            .Student_Key = studKey
            ' Proc_No -1 fails RecordIsValid until the caller sets a real procedure number; Seq_No
            ' 1 marks it as the first version.
            .Proc_No = -1
            .Seq_No = 1
            .IsNew = True

            '* initialize some fields with appropriate or inconspicuous data as may be pertinent,
            '*    otherwise they will be left null
            .FromDate = Date.Today
            .Primary_Performer = inits
            .Changed_By = inits
            .ChangeDate = DateTime.Now
        End With
        Add(InitializeAndAdd)
    End Function

    ''' <summary>
    ''' Highest Seq_No held in memory for the procedure, or 0 when it has none, so 1 plus the result
    ''' gives 1 for a first version.
    ''' </summary>
    Function MostRecentSeq_No(procKy As Short) As Integer
        MostRecentSeq_No = 0
        For i = 0 To Count() - 1
            With Me(i)
                If .Proc_No = procKy AndAlso .Seq_No > MostRecentSeq_No Then MostRecentSeq_No = .Seq_No
            End With
        Next
    End Function

    ''' <summary>
    ''' Same as above but counts only versions whose FromDate to ToDate range includes asofDate;
    ''' with versions 1 and 2 where only version 2 covers the date, the result is 2, and 0 when no
    ''' range covers it.
    ''' </summary>
    Function MostRecentSeq_No(procKy As Short, asofDate As Date) As Integer
        MostRecentSeq_No = 0
        For i = 0 To Count() - 1
            With Me(i)
                If .Proc_No = procKy AndAlso
                   .FromDate <= asofDate AndAlso .ToDate >= asofDate AndAlso
                   .Seq_No > MostRecentSeq_No Then MostRecentSeq_No = .Seq_No
            End With
        Next
    End Function

    Public Overrides Function RecordIsValid(ByRef rec As Procedure) As Boolean
        ' All three key parts must be above zero; a blank from InitializeAndAdd fails until
        ' Proc_No is set.
        Return rec.Student_Key > 0 AndAlso rec.Proc_No > 0 AndAlso rec.Seq_No > 0
    End Function

    ''' <summary>
    ''' Returns the largest Status among the items and stops scanning once it reaches 2. An empty
    ''' collection, or one where no item reports above -1, also yields 2, so statuses 0 and 1 give 1
    ''' while no records gives 2.
    ''' </summary>
    Public Function Status() As Integer
        Status = -1
        For p = 0 To Count() - 1
            If Status < Me(p).Status() Then
                Status = Me(p).Status()
                If Status = 2 Then Exit For
            End If
        Next
        If Status = -1 Then Status = 2
    End Function

    ''' <summary>
    ''' Same as Status() but asks each item for its status as of asOfDate; each item's value is read
    ''' once into sts.
    ''' </summary>
    Public Function Status(asOfDate As Date) As Integer
        Status = -1
        Dim sts As Integer
        For p = 0 To Count() - 1
            sts = Me(p).Status(asOfDate)
            If Status < sts Then
                Status = sts
                If Status = 2 Then Exit For
            End If
        Next
        If Status = -1 Then Status = 2
    End Function

    ''' <summary>
    ''' Nothing is done for a Procedure when the connection drops.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As Procedure)
    End Sub

End Class

<System.Runtime.InteropServices.ComVisible(False)>
Public Class School
    Implements IdbTable

    ''' <summary>
    ''' -1 marks a school with no number yet; RecordIsValid in Schools rejects it.
    ''' </summary>
    Dim lclSchool_No As Short = -1
    Dim lclSchool_Name As String = ""
    Dim lclAddress1 As String = ""
    Dim lclAddress2 As String = ""
    Dim lclCity As String = ""
    Dim lclState As String = ""
    Dim lclZip As String = ""
    Dim lclPhone As String = ""
    Dim lclFax As String = ""
    Dim lclEmail As String = ""
    Dim lclNurse_Name As String = ""
    Dim lclNurse_Initials As String = ""
    Dim lclNurse_Phone As String = ""
    Dim lclAccess_ID As String = ""
    Dim lclAccess_Pswd As String = ""

    ''' <summary>
    ''' Every text setter here trims the value and then cuts it to that field's width, here 16, so a
    ''' 20-character value keeps its first 16 characters.
    ''' </summary>
    Public Property Access_ID As String
        Get
            Return lclAccess_ID
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAccess_ID = ""
            Else
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclAccess_ID = value
            End If
        End Set
    End Property

    Public Property Access_Pswd As String
        Get
            Return lclAccess_Pswd
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAccess_Pswd = ""
            Else
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclAccess_Pswd = value
            End If
        End Set
    End Property

    Public Property Address1 As String
        Get
            Return lclAddress1
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAddress1 = ""
            Else
                value = value.Trim
                If value.Length > 32 Then value = value.Substring(0, 32)
                lclAddress1 = value
            End If
        End Set
    End Property

    Public Property Address2 As String
        Get
            Return lclAddress2
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAddress2 = ""
            Else
                value = value.Trim
                If value.Length > 32 Then value = value.Substring(0, 32)
                lclAddress2 = value
            End If
        End Set
    End Property

    Public Property City As String
        Get
            Return lclCity
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclCity = ""
            Else
                value = value.Trim
                If value.Length > 20 Then value = value.Substring(0, 20)
                lclCity = value
            End If
        End Set
    End Property

    Public Property Email As String
        Get
            Return lclEmail
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclEmail = ""
            Else
                value = value.Trim
                If value.Length > 80 Then value = value.Substring(0, 80)
                lclEmail = value
            End If
        End Set
    End Property

    Public Property Fax As String
        Get
            Return lclFax
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclFax = ""
            Else
                value = value.Trim
                If value.Length > 15 Then value = value.Substring(0, 15)
                lclFax = value
            End If
        End Set
    End Property

    Public Property Nurse_Initials As String
        Get
            Return lclNurse_Initials
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNurse_Initials = ""
            Else
                value = value.Trim
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclNurse_Initials = value
            End If
        End Set
    End Property

    Public Property Nurse_Name As String
        Get
            Return lclNurse_Name
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNurse_Name = ""
            Else
                value = value.Trim
                If value.Length > 50 Then value = value.Substring(0, 50)
                lclNurse_Name = value
            End If
        End Set
    End Property

    Public Property Nurse_Phone As String
        Get
            Return lclNurse_Phone
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNurse_Phone = ""
            Else
                value = value.Trim
                If value.Length > 20 Then value = value.Substring(0, 20)
                lclNurse_Phone = value
            End If
        End Set
    End Property

    Public Property Phone As String
        Get
            Return lclPhone
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclPhone = ""
            Else
                value = value.Trim
                If value.Length > 15 Then value = value.Substring(0, 15)
                lclPhone = value
            End If
        End Set
    End Property

    Public Property School_Name As String
        Get
            Return lclSchool_Name
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclSchool_Name = ""
            Else
                value = value.Trim
                If value.Length > 80 Then value = value.Substring(0, 80)
                lclSchool_Name = value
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

    Public Property State As String
        Get
            Return lclState
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclState = ""
            Else
                value = value.Trim
                If value.Length > 2 Then value = value.Substring(0, 2)
                lclState = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whole record as one delimited line, in the same fifteen-field order that the setter and
    ''' FillSQL use, each value formatted by GenDB.Prep_Fld.
    ''' </summary>
    Public Property Text(delim As String) As String
        Get
            Dim txt As New StringBuilder
            Dim dlm As String
            If delim = "," Then
                ' A comma gets a following space for readability; the setter still splits on the
                ' comma alone, and the text setters trim the leading space they receive.
                dlm = delim & " "
            Else
                dlm = delim
            End If
            txt.Append(GenDB.Prep_Fld(School_No))
            txt.Append(dlm & GenDB.Prep_Fld(School_Name))
            txt.Append(dlm & GenDB.Prep_Fld(Address1))
            txt.Append(dlm & GenDB.Prep_Fld(Address2))
            txt.Append(dlm & GenDB.Prep_Fld(City))
            txt.Append(dlm & GenDB.Prep_Fld(State))
            txt.Append(dlm & GenDB.Prep_Fld(Zip))
            txt.Append(dlm & GenDB.Prep_Fld(Phone))
            txt.Append(dlm & GenDB.Prep_Fld(Fax))
            txt.Append(dlm & GenDB.Prep_Fld(Email))
            txt.Append(dlm & GenDB.Prep_Fld(Nurse_Name))
            txt.Append(dlm & GenDB.Prep_Fld(Nurse_Initials))
            txt.Append(dlm & GenDB.Prep_Fld(Nurse_Phone))
            txt.Append(dlm & GenDB.Prep_Fld(Access_ID))
            txt.Append(dlm & GenDB.Prep_Fld(Access_Pswd))
            Return txt.ToString
        End Get

        Set(value As String)
            ' Convert.ToChar needs a one-character string, so delim must be exactly one character
            ' here.
            Dim sp() As String = value.Split(Convert.ToChar(delim))
            ' The line must split into exactly fifteen pieces, otherwise no field is changed; a
            ' value that itself contains the delimiter gives extra pieces and the whole line is
            ' skipped.
            If sp.GetUpperBound(0) = 14 Then
                School_No = GenDB.UnPrep_FldS(sp(0))
                School_Name = GenDB.UnPrep_FldC(sp(1))
                Address1 = GenDB.UnPrep_FldC(sp(2))
                Address2 = GenDB.UnPrep_FldC(sp(3))
                City = GenDB.UnPrep_FldC(sp(4))
                State = GenDB.UnPrep_FldC(sp(5))
                Zip = GenDB.UnPrep_FldC(sp(6))
                Phone = GenDB.UnPrep_FldC(sp(7))
                Fax = GenDB.UnPrep_FldC(sp(8))
                Email = GenDB.UnPrep_FldC(sp(9))
                Nurse_Name = GenDB.UnPrep_FldC(sp(10))
                Nurse_Initials = GenDB.UnPrep_FldC(sp(11))
                Nurse_Phone = GenDB.UnPrep_FldC(sp(12))
                Access_ID = GenDB.UnPrep_FldC(sp(13))
                Access_Pswd = GenDB.UnPrep_FldC(sp(14))
            End If
        End Set
    End Property

    Public Property Zip As String
        Get
            Return lclZip
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclZip = ""
            Else
                value = value.Trim
                If value.Length > 11 Then value = value.Substring(0, 11)
                lclZip = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the SET and WHERE part of an UPDATE, so the caller must put the statement and
    ''' table name in front of it.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement

        Dim sqlcmd As StringBuilder = New StringBuilder

        sqlcmd.Append(" SET School_Name = " & GenDB.Prep_Fld(School_Name))
        sqlcmd.Append(", Address1 = " & GenDB.Prep_Fld(Address1))
        sqlcmd.Append(", Address2 = " & GenDB.Prep_Fld(Address2))
        sqlcmd.Append(", City = " & GenDB.Prep_Fld(City))
        sqlcmd.Append(", State = " & GenDB.Prep_Fld(State))
        sqlcmd.Append(", Zip = " & GenDB.Prep_Fld(Zip))
        sqlcmd.Append(", Phone = " & GenDB.Prep_Fld(Phone))
        sqlcmd.Append(", Fax = " & GenDB.Prep_Fld(Fax))
        sqlcmd.Append(", Email = " & GenDB.Prep_Fld(Email))
        sqlcmd.Append(", Nurse_Name = " & GenDB.Prep_Fld(Nurse_Name))
        sqlcmd.Append(", Nurse_Initials = " & GenDB.Prep_Fld(Nurse_Initials))
        sqlcmd.Append(", Nurse_Phone = " & GenDB.Prep_Fld(Nurse_Phone))
        sqlcmd.Append(", Access_ID = " & GenDB.Prep_Fld(Access_ID))
        sqlcmd.Append(", Access_Pswd = " & GenDB.Prep_Fld(Access_Pswd))
        ' School_No is the row key, so it appears only in the WHERE and is never changed by this
        ' statement.
        sqlcmd.Append(" WHERE School_No = " & GenDB.Prep_Fld(School_No))

        Return sqlcmd.ToString()

    End Function

    ''' <summary>
    ''' Reads columns by position 0 to 14, so the query must select them in this order; values pass
    ''' through the property setters and are trimmed and cut to width.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL

        With Me
            .School_No = GenDB.CatchNullS(dr, 0)
            .School_Name = GenDB.CatchNullC(dr, 1)
            .Address1 = GenDB.CatchNullC(dr, 2)
            .Address2 = GenDB.CatchNullC(dr, 3)
            .City = GenDB.CatchNullC(dr, 4)
            .State = GenDB.CatchNullC(dr, 5)
            .Zip = GenDB.CatchNullC(dr, 6)
            .Phone = GenDB.CatchNullC(dr, 7)
            .Fax = GenDB.CatchNullC(dr, 8)
            .Email = GenDB.CatchNullC(dr, 9)
            .Nurse_Name = GenDB.CatchNullC(dr, 10)
            .Nurse_Initials = GenDB.CatchNullC(dr, 11)
            .Nurse_Phone = GenDB.CatchNullC(dr, 12)
            .Access_ID = GenDB.CatchNullC(dr, 13)
            .Access_Pswd = GenDB.CatchNullC(dr, 14)
        End With

    End Sub

    ''' <summary>
    ''' A School has no sub-data to load.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

End Class

<System.Runtime.InteropServices.ComVisible(False)>
Partial Public Class Schools
    Inherits GenericDBTableWithDeletes(Of School)

    Dim rethrow As Boolean
    Dim lclClsName As String
    Dim lclTableName As String
    Dim lclObjType As String
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    Dim lclIgnoreInvalidRecs As Boolean

    Sub New()

        ' As in Procedures, the ByRef call fills the private copies used for table name and class
        ' name.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror,
                      lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
                                       ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                       ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Schools"
        TableName = "Schools"
        ObjType = "School"
        DfltSortOrder = "School_No"
        NeedKey = False
        Mirror = False
        ' Unlike Procedures, invalid school records are not ignored.
        IgnoreInvalidRecs = False
    End Sub

    Public Overrides Function AssureKeyIsSet(ByRef rec As School) As Integer
        '* uses defaults set in Control
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As School, nextKy As Integer) As Integer
        '* uses defaults set in Control
        Return -1
    End Function

    Public Overrides Function BuildDeleteStatement(Ky As Integer) As String
        '*Code not implemented because empty Schools aren't deleted - they aren't supposed to exist in Bus_Route
        Return ""
    End Function

    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer, key2 As String, key3 As Integer)
        ' The overloads that take string keys replace them with 0 and fall through to the
        ' all-integer overload, which does the work.
        DB_Delete(dbtyp, key1, 0, key3)
    End Sub

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer, key2 As Integer, key3 As String)
        DB_Delete(dbtyp, key1, key2, 0)
    End Sub

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer, key2 As String, key3 As String)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub

    ''' <summary>
    ''' Deletes the school with the given School_No; the SQL and keys go to DB_Delete_Sub, and
    ''' errors go through the handler as in Procedures.
    ''' </summary>
    Public Overrides Sub DB_Delete(dbtyp As Short, school_ky As Integer, key2 As Integer, key3 As Integer)

        Try
            Dim delSql As String = "DELETE FROM " & lclTableName
            delSql &= " WHERE School_No = " & school_ky.ToString()
            DB_Delete_Sub(dbtyp, delSql, school_ky, key2, key3)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.TellUser, 235114,
                                                        "Error deleting records from database.", ex,
                                                        "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As School)
    End Sub

    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As School)
    End Sub

    '** None specified
    Overloads Function Get_Schools(school_ky As Short) As Integer

        ' Clear first so the collection holds only the result of this load.
        Clear()

        '* test for valid School_No was made before this fcn was invoked
        Dim sqlcmd As String

        ' A number above zero loads that one school; zero or less loads every school numbered
        ' above zero.
        If school_ky > 0 Then
            sqlcmd = "School_No = " & school_ky.ToString()
        Else
            sqlcmd = "School_No > 0"
        End If


        Return Load_col(sqlcmd)
    End Function

    Public Overrides Function RecordIsValid(ByRef rec As School) As Boolean
        ' Valid school numbers run from 1 to 999; the default -1 and 1000 or more are rejected.
        Return rec.School_No > 0 AndAlso rec.School_No < 1000
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As School)
    End Sub

End Class
