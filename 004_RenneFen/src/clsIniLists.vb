Option Compare Text

Imports NAV4_DBAcc
Imports System.Data.SqlClient

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsIniLists
    'Objectives for this class are to set up a dictionary for all the INI files
    'With a few exceptions, we'll need to have a reference to the db_No that each
    'INI file should reference.

    '1. Small districts have exactly two school numbers: 000 and 999.
    '   All school-specific files will be in DDDS000.MDB
    '2. All other Lists files will be in DDDS999.mdb
    '3. Server-Side values will be in the Customer db.

    'DB_No will be recorded in each value as an enumeration for Local, Server, etc.
    '   Existing plan is to allow no field in the form for identifying
    '   to program whether file is in Server or Client database.
    '   Server-Side will be value "SS????" whereas Client-Side
    '   entries will just be "????" 

    'We probably don't need a record definition or class, although in future
    'we'll want to add some metadata as to data type (text, number, etc.)
    'and size limitations. We also need to consider how changes in the field lengths
    'for Lists data will affect user data (just chop off entries that are too long?)

#Region "Attributes"
    Private iniAccs As List(Of TxtNum) 'Holds section & key names, and DB_No enumerations
    Private alwaysUseLocal As Boolean
    Private isAdmin As Boolean

#End Region

#Region "Constructor"
    Public Sub New()
        'Set up our private variables

        Dim dr As SqlDataReader = Nothing
        iniAccs = New List(Of TxtNum)

        ' For DBType 1 nothing is loaded and iniAccs stays empty. GetSource then answers from
        ' numSchools alone.
        If NA_Globals.DBType = DBTypes.MSAccess Then
            'If a demo version, just set alwaysUseLocal. Then set up the single
            '   item code table first (since we validate data entries before table is created)
            alwaysUseLocal = True
            isAdmin = False           'Only TE, DK, DA, etc. can be modified, not school values like Bell_Schedule.
            Return

        Else
            'It is a live release. We need to set up all the lists.
            alwaysUseLocal = False
        End If

        Dim caseNo As Short
        Dim lst As String
        Dim db As Integer
        Dim Local As String
        Dim load_Local As Boolean

        isAdmin = NA_Globals.IsAdministrator
        caseNo = NA_Globals.DBType         'What database system are we using?

        '*****************************************************************************************
        'LOGIC CONCERNING LOADING "LOCAL" ENTRIES
        '   The idea here is that you can have most data stored on the server in the HOSTED model,
        '   but elect to have some data stored locally for that workstation. For example, you could
        '   elect to have all data stored locally for a particular new scanner.
        'With the Version 4.3 change, the user will be given a choice via the Backup utility to 
        '   select whether backups are done via the web or by a local scheduled task. Based on the
        '   value passed in the backup utility, we can tell whether to load local backups or really
        '   ONLY have customer entries loaded from the database (or also check the server for those
        '   few items on the server.
        '*****************************************************************************************
        lst = DB_Access.Get_from_Lists(DBTypes.MSAccess, "Backup", "UseServerSched", "Y")
        ' Backup keys are forced to local unless UseServerSched starts with Y or T. The added
        ' space keeps Substring from failing on an empty value, which counts as local.
        load_Local = Not ("YT".Contains(String.Concat(lst, " ").Substring(0, 1)))
        Try
            'We get the winners! Get the INI data from the database. Note that we should NOT get the
            '   data for system level values like db_Level since that code is processed BEFORE the
            '   data gets in the database. Either handle here (getting data one field at a time) or
            '   in module GGlobals.vb/New where the db_Level RowType is processed first.
            lst = "Select Key_Name, Key_Value"
            lst &= " From Lists (Nolock)"
            lst &= " Where Section_Name = 'Data_Source'"
            lst &= " And School_No = 999"
            ' Only school 999 rows are read. The excluded keys never enter iniAccs, so GetSource
            ' falls back to DBType for them.
            lst &= " And Key_Name Not IN('db_Level', 'Eye_Chart', 'Vision_Acuity')"

            dr = DB_Access.Run_SQL_Select(caseNo, lst)
            If dr.HasRows Then
                Do While dr.Read
                    lst = GenDB.CatchNullC(dr, 0).Trim.ToUpper     'Key name

                    ' Padding to seven characters lets short key names pass Substring without an
                    ' exception.
                    If load_Local AndAlso String.Concat(lst, "       ").Substring(0, 7) = "BACKUP:" Then
                        'Backup keys are kept on the local workstation
                        Local = "LOCAL"
                    Else
                        'Otherwise just use the db_No that is recorded in the customer database table
                        Local = GenDB.CatchNullC(dr, 1).Trim.ToUpper    'Database that data come from
                    End If

                    ' SERVER maps to caseNo. LOCAL or anything starting with L maps to 1. Any
                    ' other value, including empty, maps to caseNo.
                    If Local = "SERVER" Then
                        db = CInt(caseNo)
                    ElseIf Local = "LOCAL" Then
                        db = DBTypes.MSAccess
                    ElseIf String.Concat(Local, " ").StartsWith("L") Then
                        db = DBTypes.MSAccess
                    Else
                        db = caseNo
                    End If

                    ' Duplicate names are all kept, but lookups stop at the first match.
                    iniAccs.Add(New TxtNum(lst, db))      'We have to consider whether keyname is unique in all sections.

                Loop

                SafeNativeMethods.Do_Events()

            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DB_Err, 235470,
                                          "Error when attempting to get List data from database.", ex,
                                          "No remedy is available.", "clsIniLists:Initializer")
            If rethrow Then Throw

        Finally
            ' Runs on the error path too, so the reader is released even when loading fails.
            DB_Access.CloseDataReader(dr)
        End Try

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The demo answers 2 with more than one school, else 1. An administrator gets DBType for every
    ''' name except Data_Source ones. Everyone else gets a lookup.
    ''' </summary>
    Public Function GetSource(listVal As String) As Short
        'Returns the data source number to the calling program
        Dim idx As Integer
        Dim listName As String
        If alwaysUseLocal = True Then
            If numSchools > 1 Then Return 2
            Return 1
        ElseIf isAdmin AndAlso Not listVal.ToUpper.StartsWith("DATA_SOURCE") Then
            Return NA_Globals.DBType
        End If
        'Otherwise, retry to get the data on our first time through with a new entry

        listName = listVal.Trim     '? trailing blanks?
        ' Drops the 11-letter prefix plus one separator character, leaving the key name as stored.
        If listName.ToUpper.StartsWith("DATA_SOURCE") Then listName = listName.Substring(12)
        'Now scan our sites
        GetSource = NA_Globals.DBType
        For idx = 0 To iniAccs.Count - 1
            With iniAccs(idx)
                ' Case-insensitive, since stored keys were upper-cased.
                If String.Compare(listName, .Text, True) = 0 Then
                    GetSource = CShort(.Number)
                    Exit For
                End If
            End With
        Next idx
    End Function

    ''' <summary>
    ''' Takes the bare key name without the Data_Source prefix. A missing name returns False and
    ''' adds nothing. Only the entry in memory changes.
    ''' </summary>
    Public Function UpdateSource(listVal As String, DataVal As Short) As Boolean
        'Updates the data source of a list entry; returns True if the entry was found
        Dim idx As Integer
        Dim listName As String
        UpdateSource = False

        listName = listVal.Trim     '? trailing blanks?
        'Now scan our sites
        For idx = 0 To iniAccs.Count - 1
            If String.Compare(listName, iniAccs(idx).Text, True) = 0 Then
                iniAccs(idx).Number = CInt(DataVal)
                UpdateSource = True
                Exit For
            End If
        Next idx
    End Function

#End Region

End Class
