' Holds the program's shared settings: version stamps for the program, database and reports, the
' database type and connection string, and display options. Most properties just store a field,
' but some setters derive or limit values. ConnectionStringMain also sets the SQL Azure flag,
' several setters clamp or map their input, and IniFile reads the INI file's Database section to
' overwrite ExternalControl, DBType and UseNicNoc. So assignment order matters: setting IniFile or
' ConnectionStringMain after those dependent properties replaces what was assigned to them
' earlier. Option Compare Text makes the = and <> string tests here ignore case.
Option Compare Text
Option Strict On
Option Explicit On
Imports System
<System.Runtime.InteropServices.ComVisible(False)> Public Class clsGlobals
#Region "Private Data Members"
  Private lclVersionNo_exe As String = "3.00"
  Private lclVersionDate_exe As Date = #01/25/2006#
  Private lclVersionNo_db As String
  Private lclVersionDate_db As Date
  Private lclVersionNo_rpt As String = "3.00"
  Private lclVersionDate_rpt As Date = #01/25/2006#
  Private lclCurDB As String = ""
  ''' <summary>
  ''' The DBType setter accepts only 1 or 2. The IniFile setter falls back to DBTypes.MSAccess for
  ''' any value other than MSAccess or SQLServer.
  ''' </summary>
  Private lclDBType As Short = DBTypes.MSAccess ' 1 = Access; 2 = SQL Server
  ''' <summary>
  ''' Recomputed on every ConnectionStringMain assignment, so an explicit IsSQLAzure value lasts
  ''' only until the next connection string is set.
  ''' </summary>
  Private lclisSQLAzure As Boolean = False  ' When true, it starts linking to the laesser functions.
  Private lclConnectionStringMain As String = ""
  Private lclIsAdministrator As Boolean = False
  Private lclHaveStudentPix As Boolean = False
  Private lclUseNicNoc As Boolean = False
  Private lclUseMilitaryTime As Boolean = False
  Private lclMed_Code_Name As String = "ICD9 Codes"
  Private lclCustom_Date_Name As String = "Custom Date"
  Private lclK_Less_2 As String = "EC"
  Private lclShowByGrade As Boolean = False
  Private lclShowSSN As Boolean = True
  Private lclShowMedicaidNo As Boolean = True
  Private lclShowVisBothEyes As Boolean = False
  Private lclAutoUpdScrn As Boolean = False
  Private lclUserLevel As Short = 2
  Private lclExternalControl As Short = 0
  Private lclAlarmMinutes As Short = 20
  Private lclNursesInitials As String = ""
  ''' <summary>
  ''' CInt of a True comparison is -1 in VB. From January to July this gives day 15 of month 8 of
  ''' the previous year. From August to December it gives day 15 of month 8 of the current year,
  ''' even on days 1 to 14 of August.
  ''' </summary>
  Private lclStartDate As Date = DateSerial(Date.Today.Year + (CInt(Date.Today.Month < 8)), 8, 15)
  Private lclWhichSchool As String = "Current"
  Private lclHearing_Tests As String = "NYYYN"
  Private lclIniFile As String = ""
  Private lcldfltPictFmt As String = "bmp"
  ''' <summary>
  ''' Computed once, when the object is built, from the working directory at that moment. A later
  ''' change of directory doesn't move it unless dfltPictLoc is assigned.
  ''' </summary>
  Private lcldfltPictLoc As String = (SharedFns.EndDelim(System.Environment.CurrentDirectory) & "Pictures\")
#End Region

  ''' <summary>
  ''' Only the database version stamp is filled here; the program and report stamps come from the
  ''' field initialisers above.
  ''' </summary>
  Public Sub New()
    Global_Updates()
  End Sub

  Private Sub Global_Updates()
    lclVersionNo_db = "4.80.00"
    lclVersionDate_db = #09/01/2018#
  End Sub

#Region "Properties"
  Public Property AlarmMinutes() As Short
    Get
      Return lclAlarmMinutes
    End Get
    Set(ByVal Value As Short)
      lclAlarmMinutes = Value
    End Set
  End Property

  Public Property AutoUpdScrn() As Boolean
    Get
      Return lclAutoUpdScrn
    End Get
    Set(ByVal Value As Boolean)
      lclAutoUpdScrn = Value
    End Set
  End Property

  Public Property ConnectionStringMain() As String
    Get
      Return lclConnectionStringMain
    End Get
    Set(ByVal Value As String)
      lclConnectionStringMain = Value
      ' String.Contains is an ordinal, case-sensitive test that Option Compare Text does not
      ' affect, so the host name must appear in lower case to set the flag. A Nothing value throws
      ' here.
      lclisSQLAzure = Value.Contains(".database.windows.net")
    End Set
  End Property

  Public Property CurDB() As String
    Get
      Return lclCurDB
    End Get
    Set(ByVal Value As String)
      lclCurDB = Value
    End Set
  End Property

  Public Property Custom_Date_Name() As String
    Get
      Return lclCustom_Date_Name
    End Get
    Set(ByVal Value As String)
      lclCustom_Date_Name = Value
    End Set
  End Property

  Public Property DBType() As Short
    Get
      Return lclDBType
    End Get
    Set(ByVal Value As Short)
      ' Any value other than 1 or 2 is ignored without error and the previous type is kept.
      If Value = 1 OrElse Value = 2 Then lclDBType = Value
    End Set
  End Property

  Public Property dfltPictFmt() As String
    Get
      Return lcldfltPictFmt
    End Get
    Set(ByVal Value As String)
      lcldfltPictFmt = Value
    End Set
  End Property

  Public Property dfltPictLoc() As String
    Get
      Return lcldfltPictLoc
    End Get
    Set(ByVal Value As String)
      lcldfltPictLoc = Value
    End Set
  End Property

  Public Property ExternalControl() As Short
    Get
      Return lclExternalControl
    End Get
    Set(ByVal Value As Short)
      ' Clamps into 0..2, e.g. 5 is stored as 2 and -3 as 0.
      If Value < 0 Then
        Value = 0
      ElseIf Value > 2 Then
        Value = 2
      End If
      lclExternalControl = Value
    End Set
  End Property

  Public Property HaveStudentPix() As Boolean
    Get
      Return lclHaveStudentPix
    End Get
    Set(ByVal Value As Boolean)
      lclHaveStudentPix = Value
    End Set
  End Property

  Public Property Hearing_Test_Mask() As String
    Get
      Return lclHearing_Tests
    End Get
    Set(ByVal Value As String)
      ' Stores exactly five characters, upper-cased. A short mask is padded with Y, e.g. "ny"
      ' becomes "NYYYY", and a long one is cut, e.g. "nyyynx" becomes "NYYYN".
      Dim lclLen As Integer = Value.Length
      If lclLen < 5 Then
        ' Error (short).
        Value = (Value & "YYYYY").Substring(0, 5)
      ElseIf lclLen <> 5 Then
        Value = Value.Substring(0, 5)
      End If
      lclHearing_Tests = Value.ToUpper
    End Set
  End Property

  Public Property IniFile() As String
    Get
      Return lclIniFile
    End Get
    Set(ByVal Value As String)
      ' The INI file is read only when the trimmed path differs from the stored one, compared
      ' case-insensitively. Reassigning the same path therefore keeps any values set since the
      ' last read.
      If lclIniFile <> Value.Trim Then
        lclIniFile = Value.Trim
        Dim lclCheck As String = SafeNativeMethods.Get_INI_Val(lclIniFile, "Database", "External_Control")
        If IsNumeric(lclCheck) = True Then
          ' Prefixing 0 and keeping two characters reads only the first digit: "2" gives "02" = 2
          ' and "15" gives "01" = 1. A missing or non-numeric entry gives 1, not 0.
          lclExternalControl = CShort(("0" & lclCheck).Substring(0, 2))
        Else
          lclExternalControl = 1
        End If
        ' The 0 prefix turns an empty entry into "0", which then falls back to MSAccess. Mod 10
        ' keeps the last digit, so "12" gives 012 Mod 10 = 2, SQL Server.
        lclCheck = "0" & SafeNativeMethods.Get_INI_Val(lclIniFile, "Database", "Database_Type")
        If IsNumeric(lclCheck) = True Then
          lclDBType = CShort(Fix(Val(lclCheck) Mod 10))
          If lclDBType <> DBTypes.MSAccess AndAlso lclDBType <> DBTypes.SQLServer Then lclDBType = DBTypes.MSAccess
        Else
          lclDBType = DBTypes.MSAccess
        End If

        lclCheck = SafeNativeMethods.Get_INI_Val(lclIniFile, "Database", "Using_NICNOC")
        ' Only the first character counts, matched against T, Y or 1 in either case. The appended
        ' * makes an empty entry test "*" and give False, e.g. "yes" gives True and "No" gives
        ' False.
        lclUseNicNoc = ("TtYy1".IndexOf((lclCheck & "*").Substring(0, 1), StringComparison.InvariantCultureIgnoreCase)) >= 0
      End If
    End Set
  End Property

  ''' <summary>
  ''' Generation of the database's tables (Acc_DB.DB_VersionNo \ 10000, e.g. 4 for 4.50, 5 for
  ''' 5.10), which tells whether the optional (non-standard) fields are in them; 0 until connected.
  ''' </summary>
  Public Property DBTables As Short = 0

  Public Property IsAdministrator() As Boolean
    Get
      Return lclIsAdministrator
    End Get
    Set(ByVal Value As Boolean)
      lclIsAdministrator = Value
    End Set
  End Property

  Public Property IsSQLAzure() As Boolean
    Get
      Return lclisSQLAzure
    End Get
    Set(ByVal Value As Boolean)
      lclisSQLAzure = Value
    End Set
  End Property

  Public Property K_Less_2() As String
    Get
      Return lclK_Less_2
    End Get
    Set(ByVal Value As String)
      lclK_Less_2 = Value
    End Set
  End Property

  Public Property Med_Code_Name() As String
    Get
      Return lclMed_Code_Name
    End Get
    Set(ByVal Value As String)
      lclMed_Code_Name = Value
    End Set
  End Property

  Public Property NursesInitials() As String
    Get
      Return lclNursesInitials
    End Get
    Set(ByVal Value As String)
      lclNursesInitials = Value
    End Set
  End Property

  Public Property ShowByGrade() As Boolean
    Get
      Return lclShowByGrade
    End Get
    Set(ByVal Value As Boolean)
      lclShowByGrade = Value
    End Set
  End Property

  Public Property ShowMedicaidNo() As Boolean
    Get
      Return lclShowMedicaidNo
    End Get
    Set(ByVal Value As Boolean)
      lclShowMedicaidNo = Value
    End Set
  End Property

  Public Property ShowSSN() As Boolean
    Get
      Return lclShowSSN
    End Get
    Set(ByVal Value As Boolean)
      lclShowSSN = Value
    End Set
  End Property

  Public Property ShowVisBothEyes() As Boolean
    Get
      Return lclShowVisBothEyes
    End Get
    Set(ByVal Value As Boolean)
      lclShowVisBothEyes = Value
    End Set
  End Property

  Public Property StartDate() As Date
    Get
      Return lclStartDate
    End Get
    Set(ByVal Value As Date)
      lclStartDate = Value
    End Set
  End Property

  Public Property UseMilitaryTime() As Boolean
    Get
      Return lclUseMilitaryTime
    End Get
    Set(ByVal Value As Boolean)
      lclUseMilitaryTime = Value
    End Set
  End Property

  Public Property UseNicNoc() As Boolean
    Get
      Return lclUseNicNoc
    End Get
    Set(ByVal Value As Boolean)
      lclUseNicNoc = Value
    End Set
  End Property

  Public Property UserLevel() As Short
    Get
      Return lclUserLevel
    End Get
    Set(ByVal Value As Short)
      lclUserLevel = Value
    End Set
  End Property

  Public Property VersionDate_db() As Date
    Get
      Return lclVersionDate_db
    End Get
    Set(ByVal Value As Date)
      lclVersionDate_db = Value
    End Set
  End Property

  Public Property VersionDate_exe() As Date
    Get
      Return lclVersionDate_exe
    End Get
    Set(ByVal Value As Date)
      lclVersionDate_exe = Value
    End Set
  End Property

  Public Property VersionDate_rpt() As Date
    Get
      Return lclVersionDate_rpt
    End Get
    Set(ByVal Value As Date)
      lclVersionDate_rpt = Value
    End Set
  End Property

  Public Property VersionNo_db() As String
    Get
      Return lclVersionNo_db
    End Get
    Set(ByVal Value As String)
      lclVersionNo_db = Value
    End Set
  End Property

  Public Property VersionNo_exe() As String
    Get
      Return lclVersionNo_exe
    End Get
    Set(ByVal Value As String)
      lclVersionNo_exe = Value
    End Set
  End Property

  Public Property VersionNo_rpt() As String
    Get
      Return lclVersionNo_rpt
    End Get
    Set(ByVal Value As String)
      lclVersionNo_rpt = Value
    End Set
  End Property

  Public Property WhichSchool() As String
    Get
      Return lclWhichSchool
    End Get
    Set(ByVal Value As String)
      ' Upper-cases before matching, so any casing works. Deletions is stored as Archived, and
      ' anything unrecognised, including an empty string, falls back to Current.
      Dim lclTempSt As String = Value.Trim.ToUpper
      If lclTempSt = "CURRENT" Then
        lclWhichSchool = "Current"
      ElseIf lclTempSt = "DELETIONS" Then
        lclWhichSchool = "Archived"
      ElseIf lclTempSt = "ARCHIVED" Then
        lclWhichSchool = "Archived"
      ElseIf lclTempSt = "BOTH" Then
        lclWhichSchool = "Both"
      Else
        lclWhichSchool = "Current"
      End If
    End Set
  End Property
#End Region

End Class
