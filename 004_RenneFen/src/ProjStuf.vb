Option Compare Text

Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Windows.Media
Imports System.Windows.Shell
Imports NAV4_DBAcc
Imports DorvaLor

''' <summary>
''' The program's own global state and the procedures that start, set up and end a Nurse's Aide
''' session. NA_Splash runs NA_Start; the shared pieces are handed to NAV4_DBAcc (New Acc_DB,
''' Acc_DB.Share_Globals) and to DorvaLor (the clsRptList kept in Open_IRpts).
''' </summary>
Module ProjStuf

#Region " Constants "
    Public Const cCmdLineFlgLOG As String = "/LOG"      'Command-line flag that turns tracing on
    Public Const cCmdLineFlgTRACE As String = "/TRACE"  'Command-line flag that turns tracing on
    Public Const cCmdLineFlgINI As String = "/F"        'Command-line flag naming the .ini file (as the launcher reads it)
    Public Const NavLog As String = "NAV4_RenneFen"     'Section of the trace log written by this program
    Public Const cIniFileName As String = "NursesAide.ini"
    Public Const cDfltAccessLevel As String = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
    Public Const GC_DT_PREHISTORIC As Date = #1/1/1900#  'The date an unset date field holds
    Public Const FMT_DT_WOYR As Short = 1               'Date_Chk flags: a date, not left blank
    Public Const cNEW_REC As String = "(new)"           'Date column text of a note not yet saved
    Public Const ObsrvMaxNo As Integer = 15             'Most observations a screening's Y/N string holds
#End Region

#Region " Enumerations "
    ''' <summary>Values of NA_Globals.UserLevel (SummaryInfo: a view-only user changes no alert; 1 is read/write, 2 view only).</summary>
    Public Enum AccessLevel As Short
        ViewOnly = 2
    End Enum

    ''' <summary>
    ''' How this computer reaches its data: 0 = not (yet) known, a stand-alone computer with its own
    ''' database, a client on a network (with or without a local back-up database), or the
    ''' administrator who sees every school.
    ''' </summary>
    Public Enum UserType As Short
        NotDefined = 0
        Unknown = 0
        None = 0
        StandAlone = 1
        Networked = 2
        NetworkNoBU = 2
        Networked_WithoutBU = 2
        Networked_WithBU = 3
        Administrator = 4
        SysAdmin = 4
        Clinic = 5
    End Enum

    ''' <summary>
    ''' The pick lists, numbered as GetListName (Generic) and the list tags of Admin number them.
    ''' </summary>
    Public Enum SelectLists
        Allergies = 1
        CallReason = 2
        Objective_Assess = 3
        CustomList2 = 4
        CustomList = 5
        DetailedTypes = 6
        Frequencies = 7
        DetailedQty = 8
        ReleaseTo = 9
        PrivacyBreach = 10
        PrivacyReason = 11
        Exemptions = 12
        VisitTypes = 13
        Catheter_Size = 14
        Eye_Chart = 15
        SBHC_Release = 16
        SchedMedMissed = 17
        Screenings = 18
        Vision_Acuity = 19
        Complaints = 20
        CustomList3 = 21
        OxTher_Calibrate = 22
        Cath_Size = 23
        Cath_Types = 24
        Feedings = 25
        Flush_Types = 26
        Treatments = 27
        Ostomy_Types = 28
        Med_Delivery = 29
        Oxygen_Types = 30
        NAProc_Locs = 31
        NAProc_Position = 32
        Suction_Types = 33
        NAProc_SupLocs = 34
        Trach_Types = 35
        Tube_Types = 36
        User_Position = 37
        Visit_Contacted = 38
        Med_Brought_By = 39
        Pain_Scale = 40
        Proc_CuffSize = 41
        Proc_Bp_Sites = 42
        AdminTasks = 43
        ScrnRefOutc = 44
        Hygiene_Supps = 45
        Visit_Results = 46
        MedDispensed = 47
        Custom3_List = 48
        DrugReasons = 49
        DrugResult = 50
        Alert_Type = 51
        Temp_Taken = 52
        ToDo_List = 53
        Med_Route = 54
        Observe_Dentition = 55
        UrineColor = 56
        UrineClarity = 57
        BM_Type = 58
        BM_Other = 59
        BM_Volume = 60
        Referred_By = 61
        SignsSymptoms = 62
        BPSupLevel = 63
        Screener = 64
        Ketone_Blood = 65
        BGProcSupInt = 66
        Preferences = 67
    End Enum

    ''' <summary>Screening types, in the order of StudentInfo's screening tabs.</summary>
    Public Enum Screen_Types
        Vision = 0
        Hearing = 1
        Spinal = 2
        HtWt = 3
        Acanthosis = 4
        Dental = 5
        HeadLice = 6
        BloodPress = 7
        Drug = 8
    End Enum

    ''' <summary>Access levels clsPgmAccs.GetAccess answers with.</summary>
    Public Class NA3_Util
        Public Enum UserAccess_Type
            NONE = 0
            READ = 1
            WRITE = 2
        End Enum
    End Class

    ''' <summary>Database kinds as AdminCP names them (NA_Globals.DBType).</summary>
    Public Enum eDBType As Short
        AccDB = 1
        SQLsr = 2
        SQLsr_Ex = 3
    End Enum
#End Region

#Region " Program-wide state "
    Public CRLF As String = Convert.ToChar(13) & Convert.ToChar(10)
    Public uiTrace As Boolean = False       'Trace on: everything is logged to Logit
    Public uiAppPath_pgm As String = ""     'Program folder, ends with "\"
    Public uiAppPath_data As String = ""    'Data folder, ends with "\"
    Public Logit As Log2Ini                 'Trace log
    Public rethrow As Boolean = False       'Last answer of a HandleError
    Public errhdlr As New Error_Handler     'Init_DB gives it its log; the splash's handler may need it before
    Public NA_Globals As clsGlobals
    Public DB_Access As Acc_DB
    Public TblsUpdated As TablesUpdated
    Public Open_IRpts As clsRptList         'The reports (DorvaLor)
    Public INILists As clsIniLists
    Public Pass_Data As String = ""         'Message handed from one window to the next

    Public CurrentUser As UserType = UserType.NotDefined
    Public UserAccess As New clsPgmAccs
    Public NA_Users As NA_Users
    Public curUser As Integer = -1          'Index of the logged-on user in NA_Users
    Public rptsOnly As Boolean = False      'Session that only runs reports

    Public Lcl_School As School
    Public allSchls As SchoolAccess
    Public numSchools As Short = 0

    Public Immunz_All As St_Immunz
    Public studlst_All As StudLst
    Public Teacherlst_All As Teachers
    Public MedsLst_All As MedsList
    Public Gradelst_All As ObservableCollection(Of String)
    Public To_Do_Types As Collection(Of String)

    Public backupRec As RecordBackup
    Public PrtList As clsDispRpts
    Public rgbVals As clsRGB
    Public CS_Current As clsClrScheme
    Public CS_ColorSchemes As clsClrSchemes

    ' Colours of the current colour scheme (SetWPF_Colors).
    Public brush_Window As SolidColorBrush
    Public brush_Error As SolidColorBrush
    Public brush_Required As SolidColorBrush
    Public brush_Acceptable As SolidColorBrush
    Public brush_Border As SolidColorBrush
    Public brush_Top As SolidColorBrush
    Public brush_Focus As SolidColorBrush
    Public brush_ColorScheme As Brush       'Background of the control panel's buttons

    Public MyJumpList As JumpList

    ' Settings and lists read by SetGlobals / SetUserData.
    Public iniGlobal_Params As clsListParams    'The program's Lists parameters
    Public Immunz_Reqs As ImmRex                'Immunization requirements of the school's state
    Public hearingHzLvls As List(Of Integer)    'Hearing test levels (Hz), HearingHzLevel ListItem_0..4
    Public dflt_acuity As String = ""           'Vision screening default
    Public dflt_dblvl As String = ""            'Hearing decibel level
    Public dflt_chart As String = ""            'Vision eye chart
    Public ProcsLst_All As List(Of TxtNum)
    Public Stdnts As New Students
    Public IHPsLst_All As List(Of TxtNum)           'IHP numbers and names ("IHPs" Lists entries)
    Public disp_SL_Dental As New dispSimpleList     'Dental screening observations ("Observe_Dental")
    Public disp_SL_HeadLice As New dispSimpleList   'Head lice screening observations ("Observe_HeadLice")
    Public dflt_Hearing_Pass_Level As Integer = 1   'Failed hearing tests that make a screening abnormal
    ' Spinal screening observations: the six paired (left/right) ones, then the three single ones.
    Public ObsrvSpinal() As String = {"Shoulder elevated", "Shoulder blade prominent", "Arm-body space increased",
                                      "Hip elevated", "Ribs elevated", "Lumbar area elevated",
                                      "Rib hump on forward bend", "Lumbar hump on forward bend", "Rounded back (kyphosis)"}
#End Region

#Region " Start "
    ''' <summary>
    ''' Starts a session: connects to the database, lets the user log in and opens the control
    ''' panel (AdminCP for the administrator). False when the program cannot go on (no database, login cancelled).
    ''' </summary>
    Public Function NA_Start() As Boolean
        Try
            If Not Init_DB(Command()) Then Return False

            Dim inits As String = ""
            If Not Login(inits) Then Return False

            Call SetUserData(NA_Globals.ConnectionStringMain, Lcl_School.School_No, inits, True)
            Call SetGlobals()

            If uiTrace Then Logit.LogMulti("ProjStuf:Init_DB-Checking whether backup needs to be performed.")
            Call ProcBackup("Logon")

            ' The administrator's hub is AdminCP (the student query over every school); Admin sends
            ' it "RBld" for administrators. Everyone else works from the ControlPanel.
            If NA_Globals.IsAdministrator Then
                Dim acp As New AdminCP
                acp.Show()
            Else
                Dim cp As New ControlPanel
                cp.Show()
            End If
            Return True
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("ProjStuf.NA_Start: Error - " & ex.Message)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235312, "Error starting the Nurse's Aide program.",
                                          ex, "No remedy is available.", "ProjStuf.NA_Start")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The window-free part of the start: reads the .ini file (named after /F on the command line,
    ''' else NursesAide.ini in the data folder), connects through NAV4_DBAcc and shares the globals
    ''' with it and with DorvaLor, then runs Init_Login.
    ''' </summary>
    Public Function Init_DB(ByVal cmdLine As String) As Boolean
        If uiTrace Then Logit.LogMulti("ProjStuf:Init_DB-Entering")

        errhdlr = New Error_Handler
        errhdlr.log_name = uiAppPath_data & "error.log"
        NA_Globals = New clsGlobals
        NA_Globals.IniFile = IniFileFromCommandLine(cmdLine)
        Acc_DB.Share_Globals = NA_Globals

        DB_Access = New Acc_DB
        DB_Access.Error_Hndlr = errhdlr
        DB_Access.TraceIt = uiTrace
        If uiTrace AndAlso Logit IsNot Nothing Then DB_Access.LogFilename = Logit.FileName
        TblsUpdated = Acc_DB.Share_TblsUpdated

        Dim connStr As String = GenDB.Build_ConnectionString(NA_Globals.DBType, NA_Globals.IniFile)
        DB_Access.EstablishConnection(connStr)
        NA_Globals.DBTables = CShort(DB_Access.DB_VersionNo \ 10000)
        If NA_Globals.ConnectionStringMain.Trim.Length = 0 Then
            If uiTrace Then Logit.LogMulti("ProjStuf:Init_DB-No database connection")
            Return False
        End If

        Return Init_Login()
    End Function

    ''' <summary>
    ''' Loads what the connected SQL login gives: its schools (and so the kind of user), the
    ''' school of this session, the users, and the report list.
    ''' </summary>
    Public Function Init_Login() As Boolean
        Dim sqlID As String = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
        If sqlID.Trim.Length = 0 Then sqlID = "NursesAide"
        allSchls = New SchoolAccess
        allSchls.SQLID = sqlID
        allSchls.Fetch()
        numSchools = CShort(allSchls.Count)

        If NA_Globals.DBType = DBTypes.MSAccess Then
            CurrentUser = UserType.StandAlone
        ElseIf allSchls.IsAdmin Then
            CurrentUser = UserType.Administrator
        Else
            CurrentUser = UserType.Networked
        End If
        NA_Globals.IsAdministrator = (CurrentUser = UserType.Administrator)
        NA_Globals.WhichSchool = allSchls.WhichSchoolType_Get(sqlID)

        Dim schlNo As Short = 999
        If Not NA_Globals.IsAdministrator Then
            schlNo = 0
            For Each s As Integer In allSchls
                If s > 0 Then schlNo = CShort(s) : Exit For
            Next
        End If
        DB_Access.School_No = schlNo
        Lcl_School = Get_School(schlNo)
        NA_Users = New NA_Users
        NA_Users.Get_Users(-1S)

        INILists = New clsIniLists
        Open_IRpts = New clsRptList(If(uiTrace AndAlso Logit IsNot Nothing, Logit.FileName, ""), errhdlr, NA_Globals, DB_Access)
        If uiTrace Then Logit.LogMulti("ProjStuf:Init_DB-Connected; schools = " & allSchls.ListofActiveSchools)
        Return True
    End Function

    ''' <summary>
    ''' The .ini file the launcher names after /F, else NursesAide.ini in the data folder.
    ''' </summary>
    Public Function IniFileFromCommandLine(ByVal cmdLine As String) As String
        Dim ini As String = ""
        Dim pos As Integer = cmdLine.ToUpper.IndexOf(cCmdLineFlgINI)
        If pos > -1 AndAlso pos < cmdLine.Length - 2 Then
            ini = cmdLine.Substring(pos + 2).Trim.Replace("""", "")
            pos = ini.IndexOf("/"c)
            If pos > -1 Then ini = ini.Substring(0, pos).Trim
        End If
        If ini.Length = 0 Then ini = uiAppPath_data & cIniFileName
        Return ini
    End Function

    ''' <summary>
    ''' Shows the login window until the user is in ("1 inits"), cancels ("0 ...") or asks to log in
    ''' under another SQL account ("8 ...").
    ''' </summary>
    Private Function Login(ByRef inits As String) As Boolean
        Do
            ' The administrator logs in as user SYS of school 999 (NA_GainAccess looks him up so and
            ' keeps his initials box shut); a nurse starts from the school nurse's initials.
            Pass_Data = If(NA_Globals.IsAdministrator, "SYS", If(Lcl_School.Nurse_Initials, ""))
            Dim ga As New NA_GainAccess
            ga.SQLID = allSchls.SQLID
            ga.ShowDialog()

            Select Case Pass_Data.Substring(0, Math.Min(1, Pass_Data.Length))
                Case "1", "3"
                    inits = Pass_Data.Substring(2).Trim
                    Return True
                Case "8"
                    Dim connStr As String = GenDB.Build_ConnectionString(NA_Globals.DBType, NA_Globals.IniFile, "", "")
                    connStr = GenDB.Rep_Attrib(connStr, "Password", "", ";")
                    DB_Access.EstablishConnection(connStr)
                    If Not Init_Login() Then Return False
                Case Else
                    If uiTrace Then Logit.LogMulti("ProjStuf:Login-Login cancelled (" & Pass_Data & ")")
                    Return False
            End Select
        Loop
    End Function

    Private Function Get_School(ByVal schlNo As Short) As School
        Dim schls As New Schools
        If schls.Get_Schools(schlNo) > 0 Then Return schls(0)
        Dim schl As New School
        schl.School_No = schlNo
        Return schl
    End Function
#End Region

#Region " Session data "
    ''' <summary>
    ''' Sets the school, nurse and user of this session and (re)loads the program's lists:
    ''' users and their access, students, teachers, medications, immunizations, grades and to-do
    ''' types; DorvaLor's lists are reloaded through Open_IRpts.Share_Data.
    ''' </summary>
    Public Sub SetUserData(ByVal connStr As String, ByVal schoolNo As Short, ByVal inits As String, ByVal reload As Boolean)
        If uiTrace Then Logit.LogMulti("ProjStuf:SetUserData-School " & schoolNo.ToString & ", user " & inits)
        NA_Globals.ConnectionStringMain = connStr
        DB_Access.School_No = schoolNo
        If reload OrElse Lcl_School Is Nothing OrElse Lcl_School.School_No <> schoolNo Then Lcl_School = Get_School(schoolNo)
        NA_Globals.NursesInitials = inits
        TblsUpdated.Initials = inits        'The change log names the nurse who logged in

        If reload OrElse NA_Users Is Nothing Then
            NA_Users = New NA_Users
            NA_Users.Get_Users(-1S)
        End If
        curUser = SetCurUser(schoolNo, inits)
        UserAccess = New clsPgmAccs
        If curUser = -1 Then
            UserAccess.AccessLevel = cDfltAccessLevel
        Else
            UserAccess.AccessLevel = NA_Users(curUser).Access_Level
        End If
        ' The windows' system-wide level (StudentInfo.Set_Access): 1 read/write with write access to the whole program, else 2 view only.
        NA_Globals.UserLevel = If(UserAccess.GetAccess("tApp") = NA3_Util.UserAccess_Type.WRITE, 1S, 2S)

        If reload OrElse studlst_All Is Nothing Then
            studlst_All = New StudLst
            studlst_All.Load_col(allSchls.SQL_WhichSchool())
            addBlankStudItem(studlst_All)       'Index 0 is "no student" in the windows' pickers
            Teacherlst_All = New Teachers
            If allSchls.ListofActiveSchools.Length > 0 Then
                Teacherlst_All.Load_col("School_No IN(" & allSchls.ListofActiveSchools & ")", False, NA_Globals.DBType)
            Else
                Teacherlst_All.Load_col("", False, NA_Globals.DBType)
            End If
            Teacherlst_All.Insert(0, New Teacher)   'The blank teacher (key -1) the windows skip or drop
            MedsLst_All = New MedsList
            MedsLst_All.Load_col("")
            Immunz_All = New St_Immunz
            Immunz_All.Load_col("", NA_Globals.DBType)
            ProcsLst_All = SharedFns.Get_ProcsList(NA_Globals.DBType)
            IHPsLst_All = New List(Of TxtNum)
            Dim ihps As New Ini_Data()
            If ihps.Get_INI(NA_Globals.DBType, "IHPs") > 0 Then
                For Each itm As IniDatum In ihps
                    IHPsLst_All.Add(New TxtNum(itm.Key_Value.Trim, SharedFns.ParseInt(itm.Key_Name, 0)))
                Next
            End If
            Gradelst_All = Generic.GetAllGrades()
            Gradelst_All.Insert(0, "")          'The blank grade (all grades) the windows skip or drop
            To_Do_Types = New Collection(Of String)
            Share_Rpts.col_Load_from_INI(INILists.GetSource("To_Do_Types"), To_Do_Types, "To_Do_Types")
            Open_IRpts.Share_Data = DB_Access
        End If
    End Sub

    ''' <summary>
    ''' Index in NA_Users of the user with these initials at this school (or at school 999), -1 if
    ''' there is none.
    ''' </summary>
    Public Function SetCurUser(ByVal schoolNo As Short, ByVal inits As String) As Integer
        If NA_Users Is Nothing Then Return -1
        For i As Integer = 0 To NA_Users.Count - 1
            If NA_Users(i).School_No = schoolNo AndAlso NA_Users(i).Initials = inits Then Return i
        Next
        For i As Integer = 0 To NA_Users.Count - 1
            If NA_Users(i).School_No = 999 AndAlso NA_Users(i).Initials = inits Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads the program's settings (the "Global" entries of the Lists table) into NA_Globals,
    ''' and sets up the colour scheme and the helper objects every window uses.
    ''' </summary>
    Public Sub SetGlobals()
        If uiTrace Then Logit.LogMulti("ProjStuf:SetGlobals-Entering")
        INILists = New clsIniLists
        Dim v As String

        With NA_Globals
            v = clsListParams.Value("Global", "AlarmMinutes").Trim
            If IsNumeric(v) Then .AlarmMinutes = CShort(Val(v))
            v = clsListParams.Value("Global", "AutoUpdScrn") : If v.Length > 0 Then .AutoUpdScrn = IsYes(v)
            v = clsListParams.Value("Global", "Custom_Date").Trim : If v.Length > 0 Then .Custom_Date_Name = v
            v = clsListParams.Value("Global", "Med_Code_Name").Trim : If v.Length > 0 Then .Med_Code_Name = v
            v = clsListParams.Value("Global", "MilitaryTime") : If v.Length > 0 Then .UseMilitaryTime = IsYes(v)
            v = clsListParams.Value("Global", "ShowMedicaidNo") : If v.Length > 0 Then .ShowMedicaidNo = IsYes(v)
            v = clsListParams.Value("Global", "ShowSSN") : If v.Length > 0 Then .ShowSSN = IsYes(v)
            v = clsListParams.Value("Global", "ShowVisBothEyes") : If v.Length > 0 Then .ShowVisBothEyes = IsYes(v)
            v = clsListParams.Value("Global", "StudentPix") : If v.Length > 0 Then .HaveStudentPix = IsYes(v)
            v = clsListParams.Value("Global", "Pict_Location").Trim : If v.Length > 0 Then .dfltPictLoc = v
            v = clsListParams.Value("Global", "Hearing_Tests").Trim : If v.Length > 0 Then .Hearing_Test_Mask = v
            v = clsListParams.Value("Global", "StartDate").Trim : If IsDate(v) Then .StartDate = CDate(v)
        End With

        iniGlobal_Params = New clsListParams
        dflt_acuity = clsListParams.Value("Global", "Vision_Acuity").Trim
        dflt_dblvl = clsListParams.Value("Global", "db_Level").Trim
        dflt_chart = clsListParams.Value("Global", "Eye_Chart").Trim
        dflt_Hearing_Pass_Level = SharedFns.ParseInt(clsListParams.Value("Abnormal_Screen", "Hearing"), 1)
        CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Observe_Dental"), disp_SL_Dental, "Observe_Dental")
        CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Observe_HeadLice"), disp_SL_HeadLice, "Observe_HeadLice")
        hearingHzLvls = New List(Of Integer)
        For i As Integer = 0 To 4
            hearingHzLvls.Add(SharedFns.ParseInt(clsListParams.Value("HearingHzLevel", "ListItem_" & i.ToString), 0))
        Next
        Immunz_Reqs = New ImmRex
        Dim immFN As String = Share_Rpts.Get_ImmReqs_FN(Lcl_School.State)
        If immFN.Length > 0 Then Immunz_Reqs.FromFile(immFN)

        rgbVals = New clsRGB
        PrtList = New clsDispRpts
        backupRec = New RecordBackup
        backupRec.BackupFolder = uiAppPath_data

        CS_ColorSchemes = New clsClrSchemes
        Dim ix As Integer = CS_ColorSchemes.GetList("School_No IN(" & Lcl_School.School_No.ToString & ", 999)")
        If ix > -1 Then
            CS_Current = CS_ColorSchemes(ix)
        Else
            CS_Current = New clsClrScheme
        End If
        Call SetBrushes()
    End Sub

    Private Function IsYes(ByVal v As String) As Boolean
        Return "YT1".Contains((v.Trim & " ").Substring(0, 1).ToUpper)
    End Function
#End Region

#Region " Screenings "
    ''' <summary>
    ''' The average peak expiratory flow (L/min) of a child of this height in inches (43 to 67,
    ''' 13 1/3 L/min an inch from 147 at 43"); 0 outside the table.
    ''' </summary>
    Public Function Get_Avg_Peak(ByVal heightInches As Integer) As Integer
        Dim peaks() As Integer = {147, 160, 173, 187, 200, 214, 227, 240, 254, 267, 280, 293, 307,
                                  320, 334, 347, 360, 373, 387, 400, 413, 427, 440, 454, 467}
        If heightInches < 43 OrElse heightInches > 67 Then Return 0
        Return peaks(heightInches - 43)
    End Function

    ''' <summary>
    ''' Turns a spinal screening's observations in the older form, one Y/N per ObsrvSpinal entry,
    ''' into the 15-character form: a pair of flags for each of the six paired observations (the
    ''' old flag goes to the first of the pair), then the three single ones.
    ''' </summary>
    Public Function Map_Spinal_Obs(ByVal oldObs As String) As String
        Dim old As String = (If(oldObs, "").Trim & New String("N"c, 9)).Substring(0, 9)
        Dim rv As String = ""
        For i As Integer = 0 To 5
            rv &= old.Substring(i, 1) & "N"
        Next
        Return rv & old.Substring(6, 3)
    End Function
#End Region

#Region " Users and windows "
    ''' <summary>
    ''' Lets another nurse log on (NA_GainAccess) without leaving the program and makes him or her
    ''' the session's user; returns the new index in NA_Users (unchanged when cancelled).
    ''' </summary>
    Public Function ChangeInitials() As Integer
        Pass_Data = NA_Globals.NursesInitials
        Dim ga As New NA_GainAccess
        ga.SQLID = allSchls.SQLID
        ga.ShowDialog()
        If Pass_Data.StartsWith("1 ") OrElse Pass_Data.StartsWith("3 ") Then
            Call SetUserData(NA_Globals.ConnectionStringMain, Lcl_School.School_No, Pass_Data.Substring(2).Trim, False)
        End If
        Return curUser
    End Function

    ''' <summary>
    ''' Shows the student's picture for the given number of seconds (StudPict).
    ''' </summary>
    Public Sub ShowStudPict(ByVal studKey As Integer, ByVal seconds As Integer)
        Dim studs As New Students
        If studs.Get_Students(studKey) < 1 Then Exit Sub
        Dim sp As New StudPict
        sp.StudRec = studs(0)
        sp.DisplayTime = seconds
        sp.Show()
    End Sub
#End Region

#Region " Students "
    ''' <summary>
    ''' The zip codes entered with each city ("CityAndZip" Lists entries of the school), so that a
    ''' contact's zip can be filled in from the city.
    ''' </summary>
    Public Class CityAndZip
        ''' <summary>The zip last entered with this city, "" if none.</summary>
        Public Shared Function Get_Zip(ByVal city As String) As String
            If city.Trim.Length = 0 Then Return ""
            Return DB_Access.Get_from_Lists(NA_Globals.DBType, "CityAndZip", city.Trim, "").Trim
        End Function

        ''' <summary>Records the zip for the city.</summary>
        Public Shared Sub Update(ByVal city As String, ByVal zip As String)
            If city.Trim.Length = 0 OrElse zip.Trim.Length = 0 Then Exit Sub
            DB_Access.Put_to_Lists(NA_Globals.DBType, "CityAndZip", city.Trim, zip.Trim)
        End Sub
    End Class

    ''' <summary>
    ''' AdminCP's student-name filter: last names that start with the typed text. SQL Server's
    ''' wildcard is %. For Access and unlisted types, the name is matched as a prefix of the typed
    ''' length. For example, "Smi" gives Left(Last_Name, 3) = 'Smi'.
    ''' </summary>
    Public Function NameFilter(ByVal dbTyp As Short, ByVal wkTxt As String) As String
        Select Case dbTyp
            Case eDBType.AccDB
                Return "Left(Last_Name, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
            Case eDBType.SQLsr
                Return "Last_Name Like '" & wkTxt.Replace("'", "''") & "%'"
            Case eDBType.SQLsr_Ex
                Return "Last_Name Like '" & wkTxt.Replace("'", "''") & "%'"
            Case Else
                Return "Left(Last_Name, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
        End Select
    End Function
#End Region

#Region " Schools of a login "
    ''' <summary>
    ''' Fills the check list with the schools of this SQL login ("Lists" entries "&gt;" + SQL ID):
    ''' Key = school number, Text = "number - name", checked when the school is in use.
    ''' </summary>
    Public Sub SchoolList_Populate(ByRef disp As dispSimpleList, ByVal sqlID As String, ByVal inits As String)
        Dim lgn As New SchoolAccess
        lgn.SQLID = sqlID
        lgn.Fetch()
        Dim nums As New List(Of Integer)
        Dim names As New List(Of String)
        lgn.GetAllSystemSchoolsWithNames(nums, names)

        disp.Clear()
        For Each n As Integer In lgn
            Dim ix As Integer = nums.IndexOf(Math.Abs(n))
            Dim itm As New dispSimpleItem(Math.Abs(n), If(ix > -1, names(ix), Math.Abs(n).ToString))
            itm.IsChecked = (n > 0)
            disp.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' Stores a school's changed check mark for this SQL login and reloads the login's schools.
    ''' </summary>
    Public Sub SchoolList_ChangeSelection(ByRef dsi As dispSimpleItem, ByRef disp As dispSimpleList, ByVal sqlID As String, ByVal inits As String)
        Dim lgn As New SchoolAccess
        lgn.SQLID = sqlID
        lgn.DB_Delete(dsi.Key, 0)
        lgn.DB_Add(dsi.Key, disp.IndexOf(dsi) + 1, dsi.IsChecked)
        If allSchls IsNot Nothing AndAlso allSchls.SQLID = sqlID Then
            allSchls.Fetch()
            numSchools = CShort(allSchls.Count)
        End If
    End Sub
#End Region

#Region " Small helpers "
    ''' <summary>
    ''' Opens the file with the program Windows associates with it.
    ''' </summary>
    Public Sub Shell2App4File(ByVal fileName As String)
        Try
            Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("ProjStuf.Shell2App4File: Error opening '" & fileName & "' - " & ex.Message)
            SharedFns.ShowMsg("The file '" & fileName & "' could not be opened." & CRLF & ex.Message, "File Not Opened")
        End Try
    End Sub

    ''' <summary>
    ''' Puts a blank entry first in a student list (the "no student" choice of the pickers).
    ''' </summary>
    Public Sub addBlankStudItem(ByRef lst As StudLst)
        If lst.Count > 0 AndAlso lst(0).Student_Name.Trim.Length = 0 Then Exit Sub
        lst.Insert(0, New StudItem)
    End Sub
#End Region

#Region " Colour schemes "
    ''' <summary>
    ''' Makes the named scheme (of this school, else of any school) the current one and takes
    ''' its colours into the brush_* values.
    ''' </summary>
    Public Sub SetWPF_Colors(ByVal schemeName As String)
        If CS_ColorSchemes IsNot Nothing Then
            Dim ix As Integer = CS_ColorSchemes.Get_Index(Lcl_School.School_No, schemeName)
            If ix = -1 Then ix = CS_ColorSchemes.Get_Index(-1, schemeName)
            If ix > -1 Then CS_Current = CS_ColorSchemes(ix)
        End If
        Call SetBrushes()
    End Sub

    Private Sub SetBrushes()
        If CS_Current Is Nothing Then CS_Current = New clsClrScheme
        brush_Window = New SolidColorBrush(SystemColors.WindowColor)
        brush_Error = CS_Current.CS_Error
        brush_Required = CS_Current.CS_Required
        brush_Acceptable = CS_Current.CS_Acceptable
        brush_Border = CS_Current.CS_Border
        brush_Top = CS_Current.CS_Top
        brush_Focus = CS_Current.CS_Focus
        If brush_ColorScheme Is Nothing Then brush_ColorScheme = CS_Current.CS_Top
    End Sub

    ''' <summary>
    ''' Moves this SQL login's "ColorIndex" on to the next scheme of its in-use list ("ColorList")
    ''' and returns that scheme's name; "" when the list holds fewer than two schemes.
    ''' </summary>
    Public Function Det_Next_ColorScheme() As String
        Dim inUse() As String = CS_ColorSchemes.Get_InUseList()
        If inUse.Length < 2 Then Return ""
        Dim sqlID As String = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
        Dim ix As Integer = SharedFns.ParseInt(DB_Access.Get_from_Lists(NA_Globals.DBType, "ColorIndex", ">" & sqlID, ""), -1)
        ix = (ix + 1) Mod inUse.Length
        DB_Access.Put_to_Lists(NA_Globals.DBType, "ColorIndex", ">" & sqlID, ix.ToString)
        Return inUse(ix)
    End Function
#End Region

#Region " Database back-up "
    ''' <summary>
    ''' Runs the scheduled back-up of a stand-alone database when the "Backup" settings ask for it
    ''' at this moment ("Logon" or "Logoff") and it is due: Daily once a day, Weekly/Monthly once a
    ''' period from OffsetDays into it. Keeps the newest RetentionNumber files (0 keeps all).
    ''' </summary>
    Public Sub ProcBackup(ByVal processAt As String)
        Try
            If CurrentUser <> UserType.StandAlone Then Exit Sub
            If clsListParams.Value("Backup", "ProcessAt").Trim <> processAt Then Exit Sub
            Dim lastBU As Date = Date.MinValue
            Dim v As String = clsListParams.Value("Backup", "LastBackUp").Trim
            If IsDate(v) Then lastBU = CDate(v).Date
            If Not BackupIsDue(clsListParams.Value("Backup", "Frequency").Trim,
                               SharedFns.ParseInt(clsListParams.Value("Backup", "OffsetDays"), 0), lastBU, Date.Today) Then Exit Sub

            Dim dbName As String = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
            Dim fldr As String = Generic.dbSaveLocation(dbName)
            If Not SQLBackup(dbName, fldr & dbName & "_" & Date.Now.ToString("yyyyMMdd_HHmmss") & ".bak") Then Exit Sub
            clsListParams.Value("Backup", "LastBackUp") = Date.Today.ToString("yyyy/MM/dd")

            Dim keep As Integer = SharedFns.ParseInt(clsListParams.Value("Backup", "RetentionNumber"), 0)
            If keep > 0 Then
                Dim files() As String = Directory.GetFiles(fldr, dbName & "_*.bak")
                Array.Sort(files)
                For i As Integer = 0 To files.Length - keep - 1
                    File.Delete(files(i))
                Next
            End If
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("ProjStuf.ProcBackup: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Whether a back-up of the given frequency (None, Daily, Weekly, Monthly) is due today when the
    ''' last one was made on lastBU; Weekly and Monthly periods start offsetDays after their Sunday
    ''' or first day.
    ''' </summary>
    Public Function BackupIsDue(ByVal frequency As String, ByVal offsetDays As Integer, ByVal lastBU As Date, ByVal today As Date) As Boolean
        Dim periodStart As Date
        Select Case frequency
            Case "Daily"
                periodStart = today
            Case "Weekly"
                periodStart = today.AddDays(-CInt(today.DayOfWeek)).AddDays(offsetDays)
                If periodStart > today Then periodStart = periodStart.AddDays(-7)
            Case "Monthly"
                periodStart = New Date(today.Year, today.Month, 1).AddDays(offsetDays)
                If periodStart > today Then periodStart = New Date(today.Year, today.Month, 1).AddMonths(-1).AddDays(offsetDays)
            Case Else
                Return False
        End Select
        Return lastBU < periodStart
    End Function

    ''' <summary>
    ''' Backs the database up into the file (full back-up, overwriting the file). True on success.
    ''' A name without an extension gets ".mdf", the file Admin's restore looks for.
    ''' </summary>
    Public Function SQLBackup(ByVal dbName As String, ByVal fileName As String) As Boolean
        If Path.GetExtension(fileName).Length = 0 Then fileName &= ".mdf"
        Try
            RunOnMaster(NA_Globals.ConnectionStringMain, "BACKUP DATABASE @db TO DISK = @file WITH INIT", "@db", dbName, "@file", fileName)
            If uiTrace Then Logit.LogMulti("ProjStuf.SQLBackup: " & dbName & " backed up to " & fileName)
            Return True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235313, "Error backing up database " & dbName & ".",
                                          ex, "Check that the back-up folder exists and that SQL Server may write to it.", "ProjStuf.SQLBackup")
            Return False
        End Try
    End Function
#End Region

#Region " Version "
    ''' <summary>
    ''' The version in the program's "x.yy.zz" form: "5.12.3" and "5.12.03" both give "5.12.03".
    ''' </summary>
    Public Function ShowVersionNo(ByVal versNo As String) As String
        Dim parts() As String = versNo.Trim.Split("."c)
        For i As Integer = 1 To parts.Length - 1
            parts(i) = SharedFns.ParseInt(parts(i), 0).ToString("00")
        Next
        Return String.Join(".", parts)
    End Function
#End Region

#Region " End "
    ''' <summary>
    ''' Ends the program: closes the connection and shuts the WPF application down.
    ''' </summary>
    Public Sub ShutDown()
        If uiTrace AndAlso Logit IsNot Nothing Then Logit.LogMulti("ProjStuf.ShutDown: Program ending.")
        Try
            If DB_Access IsNot Nothing Then DB_Access.CloseConnection(False)
        Catch ex As Exception
        End Try
        System.Windows.Application.Current.Shutdown()
    End Sub

    ''' <summary>
    ''' Mails the trace log to support (through NAV4_DBAcc's EmailOut, with its window so the user
    ''' can add to it), using the mail server of the Lists "E-Mail" entries when there is one.
    ''' </summary>
    Public Sub send_Trace_Email()
        Try
            If Logit Is Nothing OrElse Not File.Exists(Logit.FileName) Then Exit Sub
            Dim msg As String = ""
            Dim eml As New EmailOut(True)
            With eml
                .SendTo.Add("support@helpdesk.example")
                .Subject = "NAV4 trace, " & Date.Now.ToString("MM/dd/yy HH:mm:ss")
                .IsHTML = True
                .Body = "Computer/user: " & Environment.UserName & CRLF & "Version: " & ShowVersionNo("5.12.03")
                .Attachments.Add(Logit.FileName)
                Dim srvr As String = ""
                If NA_Globals IsNot Nothing AndAlso DB_Access IsNot Nothing Then
                    srvr = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_IP", "")
                End If
                If srvr.Trim.Length > 0 Then
                    .MailServer = srvr
                    .MailServer_ID = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginID", "")
                    .MailServer_Password = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginPswd", "")
                    .SMTP_Port = SharedFns.ParseInt(DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "SMTP_Port", "25"), 25)
                End If
            End With
            If Not eml.Send(msg) Then Logit.LogMulti("ProjStuf.send_Trace_Email: " & msg)
        Catch ex As Exception
            If Logit IsNot Nothing Then Logit.LogMulti("ProjStuf.send_Trace_Email: Error - " & ex.Message)
        End Try
    End Sub
#End Region

End Module
