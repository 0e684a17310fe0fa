' Keeps a catalog of the reports the program can produce, creates the matching report object for a
' name, and supplies per-report defaults such as preset date ranges and whether a report may be
' sorted. Two collections sit side by side: the inherited list holds GenericReport objects that
' callers add and that Copy, Count and Get_RptByKey read, while the private allRpts catalog built
' by Init feeds the name, index and menu lookups. A constructor must run first, because Init
' registers the instance in the program-wide variables and builds the catalog. Setting Share_Data
' afterwards loads the cached lookup lists and drops reports that do not apply to the local
' school's state. Option Compare Text makes the = comparisons on names below ignore case, but the
' String.Contains, StartsWith and Replace calls still match case exactly.
Option Compare Text

Imports NAV4_DBAcc
Imports System.IO
Imports System.Collections.ObjectModel
Imports GrapeCity.ActiveReports

''' <summary>
''' ComVisible(False) keeps this class out of COM type exposure even if the assembly is COM-visible.
''' Because it extends List(Of GenericReport), callers also get the full list API over the working
''' reports, separate from the catalog.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class clsRptList
    Inherits List(Of GenericReport)

    ''' <summary>
    ''' Chooses which default Set_Default_Value looks up; each member maps to one Case there, and
    ''' None falls through to the Case Else that returns False.
    ''' </summary>
    Enum dfltFields
        None
        OnlyWithData
        Asthma
        Diabetes
        BloodPressure
        PulseOx
        ClinicVisit_Dates
        Screening_Dates
        CanSort
        ' The names RenneFen uses for the fields above
        MinimalData = OnlyWithData
        ''' <summary>
        ''' The alias members reuse the values of the members they name, so Set_Default_Value's
        ''' Select Case handles an alias exactly like the original; the first nine members take the
        ''' values 0 through 8 in declaration order.
        ''' </summary>
        dateVstLog = ClinicVisit_Dates
        dateScren = Screening_Dates
    End Enum

    ''' <summary>
    ''' The catalog of report definitions: an entry's position here is what Get_RptList hands out as
    ''' an index, and Init also stores that position in each entry's Index.
    ''' </summary>
    Private allRpts As List(of clsRptItem)

    ''' <summary>
    ''' Starts from a fresh clsGlobals and an empty log name, so tracing stays off and Init reads
    ''' default global settings.
    ''' </summary>
    Public Sub New()
        NA_Globals = New clsGlobals

        Init("")
    End Sub

    ''' <summary>
    ''' Like the default constructor but can turn on tracing; the name is trimmed first so
    ''' surrounding spaces do not stop the file check from finding it.
    ''' </summary>
    Public Sub New(ByVal LogFilename As String)
        NA_Globals = New clsGlobals

        LogFilename = LogFilename.Trim
        Init(LogFilename)

        ' Logging starts only when the named file already exists, so an empty or missing name
        ' leaves naTrace False. This block has to follow Init, because Init resets naTrace to
        ' False.
        If LogFilename.Length > 0 AndAlso IO.File.Exists(LogFilename) Then
            naTrace = True

            Logit = New Log2Ini
            Logit.FileName = LogFilename
            ' The section name embeds the start time; in a custom format string "/" and ":" are
            ' replaced by the current culture's date and time separators, so the section text
            ' follows regional settings.
            Logit.Section = "DorvaLor_" & (DateTime.Now.ToString("yyyy/MM/dd_HH:mm:ss"))
            Logit.LogEntry("clsRptList_Init", "Logging started")
        End If

    End Sub

    ''' <summary>
    ''' Takes the caller's error handler, globals and database object instead of creating new ones,
    ''' so this list shares state with the host. These assignments come before Init, which reads
    ''' NA_Globals.DBType, Med_Code_Name and IsAdministrator, so globs must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal LogFilename As String, ByRef errHndlr As Error_Handler,
                   ByRef globs As clsGlobals, ByRef accDB As Acc_DB)
        ' ---------------------------------------------------------------------
        ' sets Shared variables from parameters
        ' ---------------------------------------------------------------------
        errhdlr = errHndlr
        NA_Globals = globs
        DB_Access = accDB

        ' Same logging rule as the single-argument constructor: Init runs first, then tracing is
        ' enabled only if the trimmed name points at an existing file.
        LogFilename = LogFilename.Trim
        Init(LogFilename)

        If LogFilename.Length > 0 AndAlso IO.File.Exists(LogFilename) Then
            naTrace = True

            Logit = New Log2Ini
            Logit.FileName = LogFilename
            Logit.Section = "DorvaLor_" & (DateTime.Now.ToString("yyyy/MM/dd_HH:mm:ss"))
            Logit.LogEntry("clsRptList_Init", "Logging started")
        End If

    End Sub

    ''' <summary>
    ''' Registers this instance as the open report list, derives the program and data folders,
    ''' creates the cached helper objects, reads the SQL Server version and builds the catalog from
    ''' scratch. Running it again would replace the catalog and undo any removals Share_Data made.
    ''' </summary>
    Private Sub Init(ByVal LogFilename As String)
        ' ---------------------------------------------------------------------
        ' sets Shared variables from parameters
        ' ---------------------------------------------------------------------
        Open_IRpts = Me

        ' Removes build-output folder names so a program run from its output folder resolves to
        ' the project folder, e.g. a current directory ending in \App\bin\Debug becomes one ending
        ' in \App\. String.Replace matches case exactly, so a differently cased "\BIN" is left in
        ' place.
        AppPath_pgm = Directory.GetCurrentDirectory & "\"
        AppPath_pgm = AppPath_pgm.Replace("\bin", "").Replace("\Debug", "").Replace("\Release", "")
        ' Depends on the program path just computed, so it must stay after the two lines above.
        AppPath_data = DorvaLor.Share_Rpts.GetDataDir(AppPath_pgm)

        ' Tracing is off at the end of Init; only the constructors that take a log name switch it
        ' on, and only after Init returns.
        naTrace = False

        INILists = New clsIniLists

        rpt_meds = New MedGenerals
        rpt_clinks = New ContLinks
        rpt_vmeds = New Visit_Meds
        rpt_IHPnns = New IHP_NicNocs
        rpt_vsts = New Visit_Logs

        ' NA_Globals must already be set here, which is why each constructor assigns it before
        ' calling Init.
        sqlVersionNo = GenDB.Get_SQLServerVersionNumber(NA_Globals.DBType)

        ' The catalog is built in a fixed order: record, visit, screening, immunization, letter,
        ' count and other reports. That order is the display order of Get_RptList and
        ' Get_RptNames, and the name lookups stop at the first match. Each entry carries the Name,
        ' RptType, RptSubType, SubRptNo, ShortDescrip and MainTable that the lookups read back.
        allRpts = New List(Of clsRptItem)
        allRpts.Add(New clsRptItem("AAI", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Alerts/Allergies/Health History", "Students"))
        allRpts.Add(New clsRptItem("AASumry", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Alerts/Allergies Summary", "Students"))
        ' A nonzero sub-number such as this 2 means Get_Index("AASumryShort") with its default
        ' sub-number 0 returns -1; a caller must pass 2, while Get_ListIndex matches on the name
        ' alone.
        allRpts.Add(New clsRptItem("AASumryShort", INAReport.INARptType.Record, INAReport.INARptSubType.None, 2, "Alerts/Allergies Summary (Short)", "Students"))
        allRpts.Add(New clsRptItem("AllergySumry", INAReport.INARptType.Record, INAReport.INARptSubType.None, 5, "Allergies Summary", "Students"))
        allRpts.Add(New clsRptItem("Comments", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Comments Summary", "Students"))
        allRpts.Add(New clsRptItem("Contacts", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Student Contacts", "Students"))
        allRpts.Add(New clsRptItem("ContsAlrtz", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Student Contacts and Alerts", "Students"))
        allRpts.Add(New clsRptItem("DocsSumry", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Documents Summary", "Students"))
        allRpts.Add(New clsRptItem("GenAlert", INAReport.INARptType.Record, INAReport.INARptSubType.None, 5, "Alerts (Need to know)", "Students"))
        allRpts.Add(New clsRptItem("AlertUpdate", INAReport.INARptType.Record, INAReport.INARptSubType.None, 2, "Alerts to be updated", "Students"))
        allRpts.Add(New clsRptItem("IHPs", INAReport.INARptType.Record, INAReport.INARptSubType.None, 9, "IHP Report", "Students"))
        allRpts.Add(New clsRptItem("IHPsSumry", INAReport.INARptType.Record, INAReport.INARptSubType.None, 1, "EAPs/IHPs Summary", "Students"))
        allRpts.Add(New clsRptItem("IncompRecs", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Incomplete Records ...", "Students"))
        allRpts.Add(New clsRptItem("MedicaidLstVeltazo", INAReport.INARptType.Record, INAReport.INARptSubType.None, 10, "Medicaid Billable", "Visit_Log"))
        allRpts.Add(New clsRptItem("MedsLst", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Medications (current)", "Students"))
        allRpts.Add(New clsRptItem("MedsLstHist", INAReport.INARptType.Record, INAReport.INARptSubType.None, 2, "Medications (history)", "Students"))
        allRpts.Add(New clsRptItem("MedsLstYear", INAReport.INARptType.Record, INAReport.INARptSubType.None, 1, "Medications (this year)", "Students"))
        allRpts.Add(New clsRptItem("MedsSched", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Scheduled Medications", "Students"))
        allRpts.Add(New clsRptItem("MedCntAudit", INAReport.INARptType.Record, INAReport.INARptSubType.None, 5, "Med Count Audit", "Visit_Log"))
        allRpts.Add(New clsRptItem("ProcsLst", INAReport.INARptType.Record, INAReport.INARptSubType.None, 5, "Procedures (current)", "Students"))
        allRpts.Add(New clsRptItem("ProcsLstHist", INAReport.INARptType.Record, INAReport.INARptSubType.None, 7, "Procedures (history)", "Students"))
        allRpts.Add(New clsRptItem("ProcsLstYear", INAReport.INARptType.Record, INAReport.INARptSubType.None, 6, "Procedures (this year)", "Students"))
        allRpts.Add(New clsRptItem("ScrnForm", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Screening Template", "Students"))
        allRpts.Add(New clsRptItem("ScrnFormBlank", INAReport.INARptType.Record, INAReport.INARptSubType.None, 1, "Screening Template (blank)", "Students"))
        allRpts.Add(New clsRptItem("ScrnScolioForm", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Scoliosis Screening Template", "Students"))
        allRpts.Add(New clsRptItem("ScrnScolioFormBlank", INAReport.INARptType.Record, INAReport.INARptSubType.None, 1, "Scoliosis Screening Template (blank)", "Students"))
        allRpts.Add(New clsRptItem("Student", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Comprehensive", "Students"))
        allRpts.Add(New clsRptItem("Student_Sub1", INAReport.INARptType.Record, INAReport.INARptSubType.None, 1, "Withdraw Records", "Students"))
        allRpts.Add(New clsRptItem("StudLst", INAReport.INARptType.Record, INAReport.INARptSubType.None, 0, "Student List", "Students"))
        allRpts.Add(New clsRptItem("StudMedsLst", INAReport.INARptType.Record, INAReport.INARptSubType.None, 10, "Students' Medications List", "Students"))
        allRpts.Add(New clsRptItem("StudProcsLst", INAReport.INARptType.Record, INAReport.INARptSubType.None, 15, "Students' Procedures List", "Students"))

        allRpts.Add(New clsRptItem("Asthma", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Flowmeter Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("BloodPress", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 2, "Blood Pressure Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("Diabetes", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 1, "Glucometer Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("DocsSumryVst", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 2, "Visit Documents Summary", "Visit_Log"))
        allRpts.Add(New clsRptItem("ImpAssess", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Impairment Assessment", "Visit_Log"))
        allRpts.Add(New clsRptItem("Interventions", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 1, "Interventions Summary", "Visit_Log"))
        allRpts.Add(New clsRptItem("MedCodes", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Med Code Summary", "Visit_Log"))
        ' The visit-count label follows NA_Globals.Med_Code_Name when globals exist, so the menu
        ' text reflects that setting; with no globals a fixed label is used instead.
        If NA_Globals Is Nothing Then
            allRpts.Add(New clsRptItem("MedCodeVisit_Sumry", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 2, "Med Code Visits", "Visit_Log"))
        Else
            allRpts.Add(New clsRptItem("MedCodeVisit_Sumry", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 2, NA_Globals.Med_Code_Name & " Visits", "Visit_Log"))
        End If
        allRpts.Add(New clsRptItem("MedCounts", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Medication Counts", "Visit_Log"))
        allRpts.Add(New clsRptItem("Output", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 4, "Output Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("ProcCounts", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 1, "Procedure Counts", "Visit_Log"))
        allRpts.Add(New clsRptItem("PulseOx", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 3, "Pulse Oximeter Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("TchrCmplnt", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Referring Teachers Summary", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Attendance", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 3, "Attendance Report", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Dtl", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Visits Detail", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Hist", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 1, "Visit History", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Mid", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Visits S/O/I", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Privacy", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Privacy Review", "Visit_Log"))
        allRpts.Add(New clsRptItem("Visit_Sumry", INAReport.INARptType.Visit, INAReport.INARptSubType.None, 0, "Visits Summary", "Visit_Log"))

        ' The screening entries carry a subtype that Get_RptList and Get_RptNames test as bit
        ' flags when a subtype filter is given; this one is a Document subtype reading from
        ' Students rather than Screenings.
        allRpts.Add(New clsRptItem("AcanthosisAntes", INAReport.INARptType.Screen, INAReport.INARptSubType.Document, 0, "Acanthosis Report", "Students"))

        ' The BMI range entries differ only by sub-number (5, 25, 15) and label; Get_Index needs
        ' the exact sub-number to find each of them.
        allRpts.Add(New clsRptItem("BMIRange", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 5, "BMI Range (All)", "Screenings"))
        allRpts.Add(New clsRptItem("BMIRangeLast", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 25, "BMI Range (Last)", "Screenings"))
        allRpts.Add(New clsRptItem("BMIRangeOpen", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 15, "BMI Range (Open)", "Screenings"))
        allRpts.Add(New clsRptItem("BMISumry", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 0, "BMI Summary", "Students"))
        allRpts.Add(New clsRptItem("BMISumryCDC", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 0, "BMI Summary (CDC)", "Students"))
        allRpts.Add(New clsRptItem("ChartBMI", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 0, "Chart: BMI", "Students"))
        allRpts.Add(New clsRptItem("ChartHtWt", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 0, "Chart: Ht/Wt", "Students"))
        allRpts.Add(New clsRptItem("ChartHtWt_BMI", INAReport.INARptType.Screen, INAReport.INARptSubType.Measurement, 0, "Chart: Ht/Wt & BMI", "Students"))
        allRpts.Add(New clsRptItem("DentalSumry", INAReport.INARptType.Screen, INAReport.INARptSubType.Dental, 0, "Dental Summary", "Students"))
        allRpts.Add(New clsRptItem("HearingSumry", INAReport.INARptType.Screen, INAReport.INARptSubType.Hearing, 0, "Hearing Summary", "Students"))
        ' Entries marked Any pass the subtype filter in Get_RptList and Get_RptNames whatever
        ' subtype the caller asks for, as long as the report type matches.
        allRpts.Add(New clsRptItem("Screenings", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 0, "All Screenings", "Students"))
        allRpts.Add(New clsRptItem("ScreeningsEval", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 0, "Screening Evaluations", "Students"))
        allRpts.Add(New clsRptItem("ScrnAbnLast", INAReport.INARptType.Screen, INAReport.INARptSubType.Abnormal, 25, "Abnormal (Last)", "Students"))
        allRpts.Add(New clsRptItem("ScrnAbnOpen", INAReport.INARptType.Screen, INAReport.INARptSubType.Abnormal, 15, "Abnormal + Open", "Students"))
        allRpts.Add(New clsRptItem("ScrnAbnOther", INAReport.INARptType.Screen, INAReport.INARptSubType.Abnormal, 5, "Abnormal (All)", "Students"))
        allRpts.Add(New clsRptItem("ScrnFailLast", INAReport.INARptType.Screen, INAReport.INARptSubType.FailIncomp, 25, "Failed (Last)", "Students"))
        allRpts.Add(New clsRptItem("ScrnFailOpen", INAReport.INARptType.Screen, INAReport.INARptSubType.FailIncomp, 15, "Failed + Open", "Students"))
        allRpts.Add(New clsRptItem("ScrnFailOther", INAReport.INARptType.Screen, INAReport.INARptSubType.FailIncomp, 5, "Failed (All)", "Students"))
        allRpts.Add(New clsRptItem("ScrnList", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 0, "Screenings List", "Students"))
        allRpts.Add(New clsRptItem("ScrnMissed", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 0, "Screenings Missed", "Students"))
        allRpts.Add(New clsRptItem("ScrnMissedTX", INAReport.INARptType.Screen, INAReport.INARptSubType.Scoliosis, 0, "Spinal Screenings Missed (TX)", "Students"))
        allRpts.Add(New clsRptItem("ScrnRefer", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 15, "Pending Referrals (All)", "Students"))
        allRpts.Add(New clsRptItem("ScrnReferAll", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 5, "All Referrals", "Students"))
        allRpts.Add(New clsRptItem("ScrnReferLast", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 25, "Pending Referrals (Last)", "Students"))
        allRpts.Add(New clsRptItem("ScrnNoticeMulti", INAReport.INARptType.Screen, INAReport.INARptSubType.Any, 5, "Screening Notices", "Students"))
        allRpts.Add(New clsRptItem("SpinalSumry_Grd", INAReport.INARptType.Screen, INAReport.INARptSubType.Scoliosis, 0, "Spinal Summary (by grade)", "Students"))
        allRpts.Add(New clsRptItem("SpinalSumry_Age", INAReport.INARptType.Screen, INAReport.INARptSubType.Scoliosis, 1, "Spinal Summary (by age)", "Students"))
        allRpts.Add(New clsRptItem("VisionSumry", INAReport.INARptType.Screen, INAReport.INARptSubType.Vision, 0, "Vision Summary", "Students"))

        ' Immunization entries all use subtype None, so a nonzero subtype filter lists an entry
        ' only if it also carries every requested bit.
        allRpts.Add(New clsRptItem("ImmCompStuds", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 3, "Compliant Students", "Students"))
        allRpts.Add(New clsRptItem("ImmExceptsExemp", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 1, "Immunization Exemptions", "Students"))
        allRpts.Add(New clsRptItem("ImmExceptsNextDue", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 2, "Immunization: Next Due", "Students"))
        allRpts.Add(New clsRptItem("ImmHPV", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 6, "HPV Recommended", "Students"))
        allRpts.Add(New clsRptItem("ImmMCV4", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 7, "Meningococcal for College (list)", "Students"))
        allRpts.Add(New clsRptItem("ImmMCV4Notc", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 7, "Meningococcal for College (notices)", "Students"))
        allRpts.Add(New clsRptItem("ImmNonCompStuds", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Non-Compliant Students (list)", "Students"))
        allRpts.Add(New clsRptItem("ImmNoticeMulti", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Non-Compliant Students (notices)", "Students"))
        allRpts.Add(New clsRptItem("ImmsLabel", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Labels", "Students"))
        allRpts.Add(New clsRptItem("ImmsLast", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 10, "Last Dose Received", "Students"))
        allRpts.Add(New clsRptItem("Immunz", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Immunization Records", "Students"))
        allRpts.Add(New clsRptItem("Positive_TB", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Positive TB Test", "Students"))
        allRpts.Add(New clsRptItem("TexasCompl", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Texas Compl. Report", "Students"))
        allRpts.Add(New clsRptItem("OregonCompl", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Oregon Compl. Rpt", "Students"))
        allRpts.Add(New clsRptItem("Oregon_SecH", INAReport.INARptType.Immun, INAReport.INARptSubType.None, 0, "Section H Rpt", "Students"))

        allRpts.Add(New clsRptItem("FormLetter", INAReport.INARptType.Letter, INAReport.INARptSubType.None, 0, "Generic Letter", "Students"))

        ' Count-type entries mix main tables (Visit_Log, Students, Teachers); Fill_Defaults copies
        ' whichever table is listed here into the report's TableList.
        allRpts.Add(New clsRptItem("AdminTasks", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Admin. Tasks", "Visit_Log"))
        allRpts.Add(New clsRptItem("CntsList", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Counts: Visit Details", "Visit_Log"))
        allRpts.Add(New clsRptItem("CntsListSI", INAReport.INARptType.Count, INAReport.INARptSubType.None, 10, "Counts: Student Info", "Students"))
        allRpts.Add(New clsRptItem("CntsVisits", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Counts: Visit Totals", "Visit_Log"))
        allRpts.Add(New clsRptItem("IncompCnts", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Counts: Incomplete", "Students"))
        allRpts.Add(New clsRptItem("MoActivity", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Monthly Activity", "Students"))
        allRpts.Add(New clsRptItem("NurseStats", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Nurse's Time", "Visit_Log"))
        allRpts.Add(New clsRptItem("NurseStats1", INAReport.INARptType.Count, INAReport.INARptSubType.None, 1, "Nurse's Time (Range)", "Visit_Log"))
        allRpts.Add(New clsRptItem("rptCrit", INAReport.INARptType.Count, INAReport.INARptSubType.None, 0, "Report Criteria", "Students"))
        allRpts.Add(New clsRptItem("Teachers", INAReport.INARptType.Count, INAReport.INARptSubType.None, 2, "Teachers List", "Teachers"))
        allRpts.Add(New clsRptItem("Visit_TchrSumry", INAReport.INARptType.Count, INAReport.INARptSubType.None, 10, "Staff Visits Summary", "Visit_Log"))
        ' SQL_Logins is added only for administrators, so the catalog length, and the position of
        ' every entry after it, depends on the user. NA_Globals must be set at this point.
        If NA_Globals.IsAdministrator Then
            allRpts.Add(New clsRptItem("SQL_Logins", INAReport.INARptType.Count, INAReport.INARptSubType.None, 5, "SQL Login List", "Lists"))
        End If

        ' Other-type entries appear in Get_RptList and Get_RptNames only when the caller asks for
        ' INARptType.Other, so they never show up in the record, visit or screening lists.
        allRpts.Add(New clsRptItem("ImmNotice", INAReport.INARptType.Other, INAReport.INARptSubType.None, 0, "Imm. Notice", "ImmunNotice"))
        allRpts.Add(New clsRptItem("FormLetterFillIn", INAReport.INARptType.Other, INAReport.INARptSubType.None, 0, "Form Letter", "Students"))
        allRpts.Add(New clsRptItem("JustText", INAReport.INARptType.Other, INAReport.INARptSubType.None, 0, "Just Text", "Students"))

        ' Stamps each entry with its position as an Int16; this runs after the last Add, so at the
        ' end of Init each Index equals its position, but Share_Data's later removals do not
        ' renumber the entries.
        Dim ix As Integer
        For ix = 0 To allRpts.Count - 1
            allRpts(ix).Index = CShort(ix)
        Next

    End Sub

    ''' <summary>
    ''' Builds a new GenericReport from an entry of the inherited working list, not from the
    ''' catalog, copying the definition, letter text, output settings and review settings. The copy
    ''' starts with no recordset even when the source has one.
    ''' </summary>
    Public Function Copy(ByVal Index As Integer) As GenericReport
        Dim wrkRpt As New GenericReport
        Dim tmpRpt As GenericReport

        ' Returns a new blank GenericReport unless Index is from 0 to Count - 1 of the inherited
        ' list.
        If Index >= 0 And Index < Me.Count() Then
            tmpRpt = Me.Item(Index)
            wrkRpt.ReportType = tmpRpt.ReportType
            wrkRpt.ReportSubType = tmpRpt.ReportSubType
            wrkRpt.SubReportNo = tmpRpt.SubReportNo
            wrkRpt.ReportName = tmpRpt.ReportName
            wrkRpt.Title = tmpRpt.Title
            wrkRpt.ShortDescrip = tmpRpt.ShortDescrip
            wrkRpt.RecordDescrip = tmpRpt.RecordDescrip
            wrkRpt.AllowedSorts = tmpRpt.AllowedSorts
            wrkRpt.AllowedInput = tmpRpt.AllowedInput
            wrkRpt.KeyName = tmpRpt.KeyName
            wrkRpt.NoCopies = tmpRpt.NoCopies
            wrkRpt.Flags = tmpRpt.Flags
            ' The SQL statement is carried over through the SQL_Stmt_Get and SQL_Stmt_Set pair
            ' instead of a property assignment like the other fields.
            SQL_Stmt_Set(wrkRpt, SQL_Stmt_Get(Me.Item(Index)))
            wrkRpt.OrderBy = tmpRpt.OrderBy
            wrkRpt.MainTable = tmpRpt.MainTable
            wrkRpt.TableList = tmpRpt.TableList
            ' Leaving Recordset empty means only the definition and output settings carry over;
            ' any data the source has loaded stays with the source.
            wrkRpt.Recordset = Nothing

            wrkRpt.NameAddr = tmpRpt.NameAddr
            wrkRpt.BodyText = tmpRpt.BodyText

            wrkRpt.Destination = tmpRpt.Destination
            wrkRpt.ExportFmt = tmpRpt.ExportFmt
            wrkRpt.FileName = tmpRpt.FileName

            wrkRpt.ReviewFlag = tmpRpt.ReviewFlag
            wrkRpt.ReviewWho = tmpRpt.ReviewWho
            wrkRpt.ReviewReason = tmpRpt.ReviewReason
            wrkRpt.ReviewType = tmpRpt.ReviewType

            tmpRpt = Nothing
        End If

        Return wrkRpt

    End Function

    ''' <summary>
    ''' Shadows List.Count with a method that returns the number of working reports in the inherited
    ''' list, not the catalog size; Copy and Get_RptByKey bound their loops with it.
    ''' </summary>
    Public Shadows Function Count() As Integer

        Return MyBase.Count

    End Function

    ''' <summary>
    ''' Looks the report up by name only, so its SubRptNo plays no part. When found, it overwrites
    ''' type, subtype, sub-number, description and main table, and replaces TableList with a new
    ''' collection holding just the main table. For example, a report named "BMIRangeLast" gets type
    ''' Screen, subtype Measurement, sub-number 25 and table "Screenings". An unknown name leaves
    ''' rpt untouched.
    ''' </summary>
    Public Sub Fill_Defaults(ByVal rpt As GenericReport)
        ' ---------------------------------------------------------------------
        ' copy report item definitions to GenericReport rpt...
        ' ---------------------------------------------------------------------
        Dim ixRpt As Integer = Get_ListIndex(rpt.ReportName)
        If ixRpt <> -1 Then
            Dim itm As clsRptItem

            itm = allRpts(ixRpt)
            rpt.ReportType = itm.RptType
            rpt.ReportSubType = itm.RptSubType
            rpt.SubReportNo = itm.SubRptNo
            rpt.ShortDescrip = itm.ShortDescrip
            rpt.MainTable = itm.MainTable
            rpt.TableList = New Collection(Of String)
            rpt.TableList.Add(itm.MainTable)

            itm = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Shorthand for a lookup with sub-number 0 and no subtype check.
    ''' </summary>
    Public Function Get_Index(ByVal RptName As String) As Integer

        Return Get_Index(RptName, 0, 0)

    End Function

    ''' <summary>
    ''' Shorthand for a lookup with the given sub-number and no subtype check.
    ''' </summary>
    Public Function Get_Index(ByVal RptName As String, ByVal subno As Integer) As Integer

        Return Get_Index(RptName, subno, 0)

    End Function

    ''' <summary>
    ''' Returns the first catalog position whose name matches, ignoring case, and whose SubRptNo
    ''' equals subno exactly; a nonzero subtyp also requires every bit of subtyp in the entry's
    ''' RptSubType. For example, Get_Index("BMIRange", 5) finds the BMI range entry, while the
    ''' default sub-number 0 returns -1. With no match the result is -1.
    ''' </summary>
    Public Function Get_Index(ByVal RptName As String, ByVal subno As Integer,
                              ByVal subtyp As Integer) As Integer
        ' ---------------------------------------------------------------------
        ' returns numeric index to report list for the report with this name
        ' ---------------------------------------------------------------------
        Dim ix As Integer
        Dim chkSubType As Boolean = subtyp <> 0
        Dim rtrnIx As Integer = -1

        For ix = 0 To allRpts.Count - 1
            If allRpts(ix).Name = RptName AndAlso allRpts(ix).SubRptNo = subno Then
                If chkSubType Then
                    ' An entry with extra subtype bits still matches; one that lacks any requested
                    ' bit is skipped even if the name and sub-number agree.
                    If (allRpts(ix).RptSubType And subtyp) = subtyp Then
                        rtrnIx = ix
                        Exit For
                    End If
                Else
                    rtrnIx = ix
                    Exit For
                End If
            End If
        Next

        Return rtrnIx

    End Function

    ''' <summary>
    ''' Unlike Get_Index it ignores sub-number and subtype, so it finds entries such as
    ''' "StudProcsLst" (sub-number 15) that Get_Index with its defaults misses; -1 means no name
    ''' matched.
    ''' </summary>
    Public Function Get_ListIndex(ByVal RptName As String) As Integer
        ' ---------------------------------------------------------------------
        ' returns numeric index to report list for the report with this name
        ' ---------------------------------------------------------------------
        Dim ix As Integer
        Dim rtrnIx As Integer = -1

        For ix = 0 To allRpts.Count - 1
            If allRpts(ix).Name = RptName Then
                rtrnIx = ix
                Exit For
            End If
        Next

        Return rtrnIx

    End Function

    ''' <summary>
    ''' Never returns Nothing: an unknown name gives a new blank clsRptItem, so a caller has to
    ''' inspect its fields to tell a miss from a hit.
    ''' </summary>
    Public Function Get_ListItem(ByVal RptName As String) As clsRptItem
        ' ---------------------------------------------------------------------
        ' returns report item with this name
        ' ---------------------------------------------------------------------
        Dim ix As Integer = Get_ListIndex(RptName)
        Dim rtrnIx As clsRptItem

        If ix = -1 Then
            rtrnIx = New clsRptItem
        Else
            rtrnIx = allRpts(ix)
        End If

        Return rtrnIx

    End Function

    ''' <summary>
    ''' Counter shared by all instances; only Get_Next_Key changes it.
    ''' </summary>
    Private Shared subKey As Integer = 0

    ''' <summary>
    ''' Builds a key from the current time to the second, in 24-hour form, plus a three-digit
    ''' counter that steps by 4 and wraps at 1000 (4, 8, ... 996, 0, 4). That gives 250 distinct
    ''' suffixes, so keys made within one second stay distinct only while fewer than 250 are made in
    ''' that second.
    ''' </summary>
    Public Shared Function Get_Next_Key() As String
        ' ---------------------------------------------------------------------
        ' returns next item's key
        ' ---------------------------------------------------------------------
        subKey = (subKey + 4) Mod 1000

        Return (DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_" & subKey.ToString("000"))

    End Function

    ''' <summary>
    ''' Turns a catalog position into a new report object through Get_RptByName; an out-of-range
    ''' position matches no Case there and yields a plain GenericReport.
    ''' </summary>
    Public Function Get_Rpt(ByVal Index As Integer) As GenericReport
        Dim rptName As String = ""
        Dim rptSubNo As Int16 = 0

        If Index >= 0 And Index < allRpts.Count Then
            With allRpts(Index)
                rptName = .Name
                rptSubNo = .SubRptNo
            End With
        End If

        Return Get_RptByName(rptName, rptSubNo)

    End Function

    ''' <summary>
    ''' Shorthand for the summary of sub-number 0.
    ''' </summary>
    Public Shared Shadows Function Get_Rpt_Sumry(ByVal RptName As String) As clsRptItem

        Return Get_Rpt_Sumry(RptName, 0)

    End Function

    ''' <summary>
    ''' Creates the report object only to read back its name, type, subtype and sub-number. These
    ''' are copied only when the new object's Destination is nonzero; otherwise the blank clsRptItem
    ''' is returned. It never consults the catalog, so it works without an instance.
    ''' </summary>
    Public Shared Shadows Function Get_Rpt_Sumry(ByVal RptName As String, ByVal subno As Int16) As clsRptItem
        ' ---------------------------------------------------------------------
        ' return simple description info for specified report
        ' ---------------------------------------------------------------------
        Dim RptReturned As New clsRptItem
        Dim wrkRpt As GenericReport

        wrkRpt = Get_RptByName(RptName, subno)
        If wrkRpt.Destination <> 0 Then
            RptReturned.Name = wrkRpt.ReportName
            RptReturned.RptType = wrkRpt.ReportType
            RptReturned.RptSubType = wrkRpt.ReportSubType
            RptReturned.SubRptNo = wrkRpt.SubReportNo

        End If

        Return RptReturned

    End Function

    ''' <summary>
    ''' Searches the inherited working list for the first report whose KeyName matches, ignoring
    ''' case, and returns that same object, so changes to it affect the stored report, unlike Copy.
    ''' With no match it returns a new blank GenericReport that is not added to the list.
    ''' </summary>
    Public Function Get_RptByKey(ByVal kyName As String) As GenericReport
        Dim ix As Integer

        For ix = 0 To Count() - 1
            If Me.Item(ix).KeyName = kyName Then
                Return Me.Item(ix)
            End If
        Next

        Return New GenericReport

    End Function

    ''' <summary>
    ''' Shorthand for sub-number 0.
    ''' </summary>
    Public Shared Function Get_RptByName(ByVal RptName As String) As GenericReport

        Return Get_RptByName(RptName, 0)

    End Function

    ''' <summary>
    ''' Chooses the concrete report class by upper-cased name, so the caller's spelling of case does
    ''' not matter, and unknown names give a plain GenericReport. The class depends on the name
    ''' only. Some names map to classes spelled differently, e.g. ImmExceptsNextDue creates
    ''' clsIImmExceptsDefer and Visit_Privacy creates clsIPrivacy. A new report needs both a catalog
    ''' entry in Init and a Case here.
    ''' </summary>
    Public Shared Function Get_RptByName(ByVal RptName As String, ByVal subno As Int16) As GenericReport
        ' ---------------------------------------------------------------------
        ' creates report object for report with this name (and sub-number)
        ' ---------------------------------------------------------------------
        Dim RptReturned As GenericReport

        Select Case RptName.ToUpper
            Case "AAI"
                RptReturned = New clsIAAI

            Case "AASUMRY"
                RptReturned = New clsIAASumry

            Case "AASUMRYSHORT"
                RptReturned = New clsIAASumryShort

            Case "ACANTHOSISANTES"
                RptReturned = New clsIAcanthosisAntes

            Case "ADMINTASKS"
                RptReturned = New clsIAdminTasks

            Case "ALERTUPDATE"
                RptReturned = New clsIAlertUpdate

            Case "ALLERGYSUMRY"
                RptReturned = New clsIAllergySumry

            Case "ASTHMA"
                RptReturned = New clsIAsthma

            Case "BMIRANGE"
                RptReturned = New clsIBMIRange

            Case "BMIRANGELAST"
                RptReturned = New clsIBMIRangeLast

            Case "BMIRANGEOPEN"
                RptReturned = New clsIBMIRangeOpen

            Case "BMISUMRY"
                RptReturned = New clsIBMISumry

            Case "BMISUMRYCDC"
                RptReturned = New clsIBMISumryCDC

            Case "BLOODPRESS"
                RptReturned = New clsIBloodPress

            Case "CHARTBMI"
                RptReturned = New clsIChartBMI

            Case "CHARTHTWT"
                RptReturned = New clsIChartHtWt

            Case "CHARTHTWT_BMI"
                RptReturned = New clsIChartHtWt_BMI

            Case "COMMENTS"
                RptReturned = New clsIComments

            Case "CNTSLIST"
                RptReturned = New clsICntsList

            Case "CNTSLISTSI"
                RptReturned = New clsICntsListSI

            Case "CNTSVISITS"
                RptReturned = New clsICntsVisits

            Case "CONTACTS"
                RptReturned = New clsIContacts

            Case "CONTSALRTZ"
                RptReturned = New clsIContsAlrtz

            Case "DENTALSUMRY"
                RptReturned = New clsIDentalSumry

            Case "DIABETES"
                RptReturned = New clsIDiabetes

            Case "DOCSSUMRY"
                RptReturned = New clsIDocsSumry

            Case "DOCSSUMRYVST"
                RptReturned = New clsIDocsSumryVst

            Case "FORMLETTER"
                RptReturned = New clsIFormLetter
            Case "FORMLETTERFILLIN"
                RptReturned = New clsIFormLetterFillin

            Case "GENALERT"
                RptReturned = New clsIGenAlert

            Case "HEARINGSUMRY"
                RptReturned = New clsIHearingSumry

            Case "IHPS"
                RptReturned = New clsIIHPs

            Case "IHPSSUMRY"
                RptReturned = New clsIIHPsSumry

            Case "IMMCOMPSTUDS"
                RptReturned = New clsIImmCompStuds

            Case "IMMEXCEPTSEXEMP"
                RptReturned = New clsIImmExceptsExemp

            Case "IMMEXCEPTSNEXTDUE"
                RptReturned = New clsIImmExceptsDefer

            Case "IMMHPV"
                RptReturned = New clsIImmHPV
            Case "IMMMCV4"
                RptReturned = New clsIImmMCV4
            Case "IMMMCV4NOTC"
                RptReturned = New clsIImmMCV4Notc

            Case "IMMNONCOMPSTUDS"
                RptReturned = New clsIImmNonCompStuds

            Case "IMMNOTICE"
                RptReturned = New clsIImmNotice

            Case "IMMNOTICEMULTI"
                RptReturned = New clsIImmNoticeMulti

            Case "IMMSLABEL"
                RptReturned = New clsIImmsLabel

            Case "IMMSLAST"
                RptReturned = New clsIImmsLast

            Case "IMMUNZ"
                RptReturned = New clsIImmunz

            Case "IMPASSESS"
                RptReturned = New clsIImpAssess

            Case "INCOMPCNTS"
                RptReturned = New clsIIncompCnts

            Case "INCOMPRECS"
                RptReturned = New clsIIncompRecs

            Case "INTERVENTIONS"
                RptReturned = New clsIInterventions

            Case "JUSTTEXT"
                RptReturned = New clsIJustText

            Case "MEDCNTAUDIT"
                RptReturned = New clsIMedCntAudit

            Case "MEDCODES"
                RptReturned = New clsIMedCodes

            Case "MEDCODEVISIT_SUMRY"
                RptReturned = New clsIMedCodeVisit_Sumry

            Case "MEDCOUNTS"
                RptReturned = New clsIMedCounts

            Case "MEDSLST"
                RptReturned = New clsIMedsLst

            Case "MEDICAIDLSTVELTAZO"
                RptReturned = New clsIMedicaidListVeltazo

            Case "MEDSLSTHIST"
                RptReturned = New clsIMedsLst_History

            Case "MEDSLSTYEAR"
                RptReturned = New clsIMedsLst_Year

            Case "MEDSSCHED"
                RptReturned = New clsIMedsSched

            Case "MOACTIVITY"
                RptReturned = New clsIMoActivity

            Case "NURSESTATS"
                RptReturned = New clsINurseStats

            Case "NURSESTATS1"
                RptReturned = New clsINurseStats1

            Case "OUTPUT"
                RptReturned = New clsIOutput

            Case "OREGON_SECH"
                RptReturned = New clsIOregon_SecH
            Case "OREGONCOMPL"
                RptReturned = New clsIOregonCompl

            Case "POSITIVE_TB"
                RptReturned = New clsIPositive_TB

            Case "PROCCOUNTS"
                RptReturned = New clsIProcCounts

            Case "PROCSLST"
                RptReturned = New clsIProcsLst

            Case "PROCSLSTHIST"
                RptReturned = New clsIProcsLst_History

            Case "PROCSLSTYEAR"
                RptReturned = New clsIProcsLst_Year

            Case "PULSEOX"
                RptReturned = New clsIPulseOx

            Case "RPTCRIT"
                RptReturned = New clsIrptCrit

            Case "SCREENINGS"
                RptReturned = New clsIScreenings
            Case "SCREENINGSEVAL"
                RptReturned = New clsIScreeningsEval

            Case "SCRNABNOTHER"
                RptReturned = New clsIScrnAbnOther

            Case "SCRNABNOPEN"
                RptReturned = New clsIScrnAbnOpen

            Case "SCRNFAILLAST"
                RptReturned = New clsIScrnFailLast

            Case "SCRNFAILOTHER"
                RptReturned = New clsIScrnFailOther

            Case "SCRNFAILOPEN"
                RptReturned = New clsIScrnFailOpen

            Case "SCRNABNLAST"
                RptReturned = New clsIScrnAbnLast

            Case "SCRNFORM"
                RptReturned = New clsIScrnForm

            Case "SCRNFORMBLANK"
                RptReturned = New clsIScrnFormBlank
            Case "SCRNLIST"
                RptReturned = New clsIScrnList
            Case "SCRNMISSED"
                RptReturned = New clsIScrnMissed
            Case "SCRNMISSEDTX"
                RptReturned = New clsIScrnMissedTX
            Case "SCRNNOTICEMULTI"
                RptReturned = New clsIScrnNoticeMulti

            Case "SCRNREFER"
                RptReturned = New clsIScrnRefer

            Case "SCRNREFERALL"
                RptReturned = New clsIscrnReferAll

            Case "SCRNREFERLAST"
                RptReturned = New clsIScrnReferLast

            Case "SCRNSCOLIOFORM"
                RptReturned = New clsIScrnScolioForm
            Case "SCRNSCOLIOFORMBLANK"
                RptReturned = New clsIScrnScolioFormBlank

            Case "SPINALSUMRY_AGE"
                RptReturned = New clsISpinalSumryAge

            Case "SPINALSUMRY_GRD"
                RptReturned = New clsISpinalSumryGrd

            Case "SQL_LOGINS"
                RptReturned = New clsISQL_Logins

            Case "STUDENT"
                RptReturned = New clsIStudent
            Case "STUDENT_SUB1"
                RptReturned = New clsIStudent_Sub1

            Case "STUDLST"
                RptReturned = New clsIStudLst

            Case "STUDMEDSLST"
                RptReturned = New clsIStudMedsLst

            Case "STUDPROCSLST"
                RptReturned = New clsIStudProcsLst

            Case "TCHRCMPLNT"
                RptReturned = New clsITchrCmplnt

            Case "TEACHERS"
                RptReturned = New clsITeachers

            Case "TEXASCOMPL"
                RptReturned = New clsITexasCompl

            Case "VISIONSUMRY"
                RptReturned = New clsIVisionSumry

            Case "VISIT_ATTENDANCE"
                RptReturned = New clsIVisit_Attendance

            Case "VISIT_DTL"
                RptReturned = New clsIVisit_Dtl

            Case "VISIT_HIST"
                RptReturned = New clsIVisit_Hist

            Case "VISIT_MID"
                RptReturned = New clsIVisit_Mid

            Case "VISIT_PRIVACY"
                RptReturned = New clsIPrivacy

            Case "VISIT_SUMRY"
                RptReturned = New clsIVisit_Sumry

            Case "VISIT_TCHRSUMRY"
                RptReturned = New clsIVisit_TchrSumry

            Case Else
                RptReturned = New GenericReport
        End Select

        ' AllowedSorts comes from the ReportName the new object sets, not from the argument. The
        ' CanSort check returns True for names absent from its list, so "Visit_Dtl" gets
        ' AllowedSorts 1 and "MoActivity" gets 0. That list match is case-sensitive, so ReportName
        ' must be spelled exactly as listed.
        If Set_Default_Value(RptReturned.ReportName, clsRptList.dfltFields.CanSort, "") Then
            RptReturned.AllowedSorts = 1
        Else
            RptReturned.AllowedSorts = 0
        End If

        Return RptReturned

    End Function

    ''' <summary>
    ''' Lists every report of the type with no subtype filter, each entry as position, "&gt;" and
    ''' short description.
    ''' </summary>
    Public Function Get_RptList(ByVal typ As INAReport.INARptType) As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names of the specified type
        ' ---------------------------------------------------------------------
        Return Get_RptList(typ, 0, True)

    End Function

    ''' <summary>
    ''' Applies the subtype filter and returns position-based entries.
    ''' </summary>
    Public Function Get_RptList(ByVal typ As INAReport.INARptType, ByVal subtyp As Integer) _
                               As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names of the specified type
        ' ---------------------------------------------------------------------
        Return Get_RptList(typ, subtyp, True)

    End Function

    ''' <summary>
    ''' Each entry is "position&gt;ShortDescrip" or "Name&gt;ShortDescrip". With a nonzero subtyp,
    ''' an entry passes when it has every bit of subtyp, when its subtype has every bit of Any, or
    ''' when its subtype is exactly Other and the filter is not Any. The position is the current one
    ''' in allRpts, so it stays in step with Get_Rpt even after Share_Data removals.
    ''' </summary>
    Public Function Get_RptList(ByVal typ As INAReport.INARptType, ByVal subtyp As Integer,
                                ByVal ReturnIndex As Boolean) _
                               As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names of the specified type
        '   and sub-type (when applicable); returns description (short desc)
        '   of each report with either report name or index number
        ' ---------------------------------------------------------------------
        Dim ix As Integer
        Dim rptList As New Collection(Of String)
        Dim prtStr As String
        Dim chkSubType As Boolean = subtyp <> 0

        Dim itm As clsRptItem
        For ix = 0 To allRpts.Count - 1
            itm = allRpts(ix)
            If itm.RptType = typ Then
                If chkSubType Then
                    ' For example, type Screen with subtyp Vision lists VisionSumry together with
                    ' the Any entries such as Screenings and ScrnList, and skips any screening
                    ' entry whose subtype lacks the Vision bits.
                    If (itm.RptSubType And subtyp) = subtyp OrElse
                                (itm.RptSubType And INAReport.INARptSubType.Any) = INAReport.INARptSubType.Any OrElse
                                (itm.RptSubType = INAReport.INARptSubType.Other AndAlso
                                 subtyp <> INAReport.INARptSubType.Any) Then
                        If ReturnIndex Then
                            prtStr = ix.ToString & ">" & itm.ShortDescrip
                        Else
                            prtStr = itm.Name & ">" & itm.ShortDescrip
                        End If
                        rptList.Add(prtStr)
                    End If
                Else
                    If ReturnIndex Then
                        prtStr = ix.ToString & ">" & itm.ShortDescrip
                    Else
                        prtStr = itm.Name & ">" & itm.ShortDescrip
                    End If
                    rptList.Add(prtStr)
                End If
            End If
            itm = Nothing
        Next

        Return rptList

    End Function

    ''' <summary>
    ''' Returns bare indexes for every report of the type, with no subtype filter.
    ''' </summary>
    Public Function Get_RptNames(ByVal typ As INAReport.INARptType) As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names of the specified type
        ' ---------------------------------------------------------------------
        Return Get_RptNames(typ, 0, True)

    End Function

    ''' <summary>
    ''' Applies the subtype filter and returns bare indexes.
    ''' </summary>
    Public Function Get_RptNames(ByVal typ As INAReport.INARptType, ByVal subtyp As Integer) _
                               As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names of the specified type
        ' ---------------------------------------------------------------------
        Return Get_RptNames(typ, subtyp, True)

    End Function

    ''' <summary>
    ''' Uses the same filter as Get_RptList but returns bare names or the stored Index. Index is
    ''' fixed by Init while Get_RptList uses the current position, so after Share_Data removes the
    ''' Oregon entries, FormLetter's stored Index is 2 higher than its position.
    ''' </summary>
    Public Function Get_RptNames(ByVal typ As INAReport.INARptType, ByVal subtyp As Integer,
                                 ByVal ReturnIndex As Boolean) _
                                As Collection(Of String)
        ' ---------------------------------------------------------------------
        '   returns a collection of all report names (or index) of the
        '   specified type
        ' ---------------------------------------------------------------------
        Dim ix As Integer
        Dim pIx As Integer
        Dim prtStr As String
        Dim rptList As New Collection(Of String)
        Dim chkSubType As Boolean = subtyp <> 0

        For ix = 0 To allRpts.Count - 1
            If allRpts(ix).RptType = typ Then
                pIx = -1
                If chkSubType Then
                    ' Same three-way subtype test as in Get_RptList; pIx stays -1 when it fails,
                    ' so the entry is skipped.
                    If (allRpts(ix).RptSubType And subtyp) = subtyp OrElse
                                (allRpts(ix).RptSubType And INAReport.INARptSubType.Any) = INAReport.INARptSubType.Any OrElse
                                (allRpts(ix).RptSubType = INAReport.INARptSubType.Other AndAlso
                                 subtyp <> INAReport.INARptSubType.Any) Then
                        pIx = ix
                    End If
                Else
                    pIx = ix
                End If

                If pIx > -1 Then
                    With allRpts(pIx)
                        If ReturnIndex Then
                            prtStr = .Index.ToString
                        Else
                            prtStr = .Name
                        End If
                    End With
                    rptList.Add(prtStr)
                End If
            End If
        Next

        Return rptList

    End Function

    ''' <summary>
    ''' Clears dfltVal first, then reports whether the named report has a default for the field and,
    ''' for some fields, puts the default text in dfltVal. The list checks search for "|" + name +
    ''' "|", so only whole names match: "NurseStats1" matches "|NurseStats1|" but "Nurse" matches
    ''' nothing. Contains compares case-sensitively despite Option Compare Text.
    ''' </summary>
    Public Shared Function Set_Default_Value(ByVal rptName As String,
                                             ByVal fldName As clsRptList.dfltFields,
                                             ByRef dfltVal As String) As Boolean
        Dim returnVal As Boolean = False
        Dim canSortBy As Boolean
        Dim end_dt As Date
        Dim st_dt As Date

        dfltVal = ""

        Select Case fldName
            ' Returns True only for the listed names and sets no value, so dfltVal stays empty.
            Case dfltFields.OnlyWithData
                returnVal = ("|" +
                        "Asthma|AAI|AASumry|AcanthosisAntes|BloodPress|ChartBMI|ChartHtWt|ChartHtWt_BMI|" +
                        "Contacts|Diabetes|FormLetterFillIn|GenAlert|IHPs|ImmCompStuds|ImmExceptsNextDue|" +
                        "ImmExceptsExemp|ImmNotice|ImmsLabel|ImmsLast|Immunz|IncompRecs|MedicaidLstVeltazo|MedsLst|" +
                        "MedsLstHist|MedsLstYear|MedSumry|ProcsLst|ProcsLstHist|ProcsLstYear|PulseOx|" +
                        "Screenings|ScreeningsEval|ScrnList|Visit_Privacy|" +
                        "").Contains("|" + rptName + "|")

            ' These four cases compare with =, so they ignore case, and each returns the label
            ' text for its one report.
            Case dfltFields.Asthma
                If "Asthma" = rptName Then
                    returnVal = True
                    dfltVal = "Asthma"
                End If

            Case dfltFields.Diabetes
                If "Diabetes" = rptName Then
                    returnVal = True
                    dfltVal = "Diabetes"
                End If

            Case dfltFields.BloodPressure
                If "BloodPress" = rptName Then
                    returnVal = True
                    dfltVal = "Blood Pressure"
                End If

            Case dfltFields.PulseOx
                If "PulseOx" = rptName Then
                    returnVal = True
                    dfltVal = "Pulse Ox"
                End If

            ' Listed monthly reports get a whole-month range. Before the 15th it is the previous
            ' month: on day 10, end_dt becomes day 10 of the previous month, st_dt moves back 9
            ' days to its 1st, and the end becomes one month later minus a day, the last day of
            ' that month. From the 15th on, it runs from the 1st to the last day of the current
            ' month, formatted "M/dd/yy - M/dd/yy".
            Case dfltFields.ClinicVisit_Dates
                If ("|" +
                        "CntsVisits|MedicaidLstVeltazo|MoActivity|" +
                        "").Contains("|" + rptName + "|") Then
                    st_dt = Date.Today
                    returnVal = True
                    If st_dt.Day < 15 Then
                        ' AddMonths(-1) keeps the day number, which is below 15 here and so exists
                        ' in every month; subtracting Day - 1 then lands on the 1st.
                        end_dt = st_dt.AddMonths(-1)
                        st_dt = end_dt.AddDays(1 - st_dt.Day)
                    Else
                        st_dt = st_dt.AddDays(1 - st_dt.Day)
                    End If
                    dfltVal = st_dt.ToString("M/dd/yy") & " - "
                    end_dt = st_dt.AddMonths(1)
                    end_dt = end_dt.AddDays(-1)
                    dfltVal = dfltVal & end_dt.ToString("M/dd/yy")
                ElseIf rptName.StartsWith("NurseStats") Then
                    returnVal = True
                    dfltVal = SharedFns.Get_RecentStartDate().ToString("M/dd/yy") &
                              " - " & Date.Today.ToString("M/dd/yy")
                ElseIf ("|" +
                        "Asthma|BloodPress|Diabetes|Interventions|MedCodes|MedCodeVisit_Sumry|MedCounts|ProcCounts" +
                        "|PulseOx|TchrCmplnt|Visit_Attendance|Visit_Dtl|Visit_Hist|Visit_Mid|Visit_Privacy|Visit_Sumry" +
                        "|AdminTasks|CntsList|Visit_TchrSumry|MedCntAudit|" +
                        "").Contains("|" + rptName + "|") Then
                    ' The remaining visit reports get only a start date with no " - " part, so a
                    ' caller receives a single date rather than a range.
                    returnVal = True
                    dfltVal = SharedFns.Get_RecentStartDate().ToString("M/dd/yy")
                End If

            ' Listed screening reports also get just the recent start date as a single date.
            Case dfltFields.Screening_Dates
                If ("|" +
                        "AcanthosisAntes|BMIRange|BMIRangeLast|BMIRangeOpen|BMISumry|BMISumryCDC|ChartBMI|ChartHtWt|ChartHtWt_BMI|" +
                        "HearingSumry|Screenings|ScreeningsEval|ScrnAbnLast|ScrnAbnOpen|ScrnAbnOther|ScrnFailLast|ScrnFailOpen|" +
                        "ScrnFailOther|ScrnList|ScrnRefer|ScrnReferAll|ScrnReferLast|" +
                        "VisionSumry|SpinalSumry_Age|SpinalSumry_Grd|" +
                        "").Contains("|" + rptName + "|") Then
                    returnVal = True
                    dfltVal = SharedFns.Get_RecentStartDate().ToString("M/dd/yy")
                End If

            ' Listed names give False, so Get_RptByName sets their AllowedSorts to 0; every other
            ' name, including unknown ones, gives True and AllowedSorts 1.
            Case dfltFields.CanSort
                canSortBy = ("|" +
                        "MedicaidLstVeltazo|MedSumry|Interventions|MedCodes|MedCodeVisit_Sumry|MedCounts|ProcCounts|" +
                        "HearingSumry|SpinalSumry|VisionSumry|TexasCompl|OregonCompl|Oregon_SecH|AdminTasks|CntsList|" +
                        "CntsListSI|CntsVisits|IncompCnts|MoActivity|NurseStats|NurseStats1|SQL_Logins|AcanthosisAntes|" +
                        "SpinalSumry_Age|SpinalSumry_Grd|" +
                        "").Contains("|" + rptName + "|")
                returnVal = Not canSortBy

            ' Reached for None; the alias members share values with handled cases and never arrive
            ' here.
            Case Else
                returnVal = False
        End Select

        Return returnVal

    End Function

    ''' <summary>
    ''' The getter returns the shared database object; the setter updates it and then refreshes the
    ''' caches and the catalog that depend on it.
    ''' </summary>
    Public Property Share_Data() As Acc_DB
        ' ---------------------------------------------------------------------
        '   share data access object
        ' ---------------------------------------------------------------------
        Get
            Return DB_Access
        End Get

        Set(ByVal value As Acc_DB)
            Dim ix As Integer

            Try
                ' The first assignment adopts the given object. Later ones keep the existing
                ' object and copy only the timeouts, the error handler and a positive school
                ' number, so a value with School_No 0 leaves the current school in place.
                If DB_Access Is Nothing Then
                    DB_Access = value
                Else
                    DB_Access.CommandTimeout = value.CommandTimeout
                    DB_Access.ConnectionTimeout = value.ConnectionTimeout
                    DB_Access.Error_Hndlr = value.Error_Hndlr
                    If value.School_No > 0 Then
                        DB_Access.School_No = value.School_No
                    End If
                End If

                ' Each set rebuilds the shared student, medication, immunization, school and
                ' teacher caches, so setting this again refreshes them.
                studlst_All = New StudLst

                MedsLst_All = New MedsList
                MedsLst_All.Load_col("", NA_Globals.DBType)
                Immunz_All = New St_Immunz
                Immunz_All.Load_col("", NA_Globals.DBType)

                ' The school list is fetched under the "User ID" value of the main connection
                ' string, or "NursesAide" when that value is blank.
                Dim UID_lcl As String = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
                If UID_lcl.Trim.Length = 0 Then
                    UID_lcl = "NursesAide"
                End If
                allSchls = New SchoolList
                allSchls.SQLID = UID_lcl
                allSchls.Fetch()
                ' The local school picked here drives the teacher filter and the state checks
                ' below.
                Lcl_School = GetSchool(DB_Access.School_No)

                ' The report version fields are stamped here and again in Share_Globs.
                NA_Globals.VersionNo_rpt = "4.40.00"
                NA_Globals.VersionDate_rpt = #8/11/2014#

                Teacherlst_All = New Teachers
                ' Teachers are loaded for the active schools when that list is not empty,
                ' otherwise for the local school when its number is 1 to 998, otherwise with no
                ' filter at all.
                Dim schList As String = allSchls.ListofActiveSchools
                If schList.Length > 0 Then
                    Teacherlst_All.Load_col("School_No IN(" & schList & ")", False, NA_Globals.DBType)
                ElseIf Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 999 Then
                    Teacherlst_All.Load_col("School_No = " & Lcl_School.School_No.ToString, False, NA_Globals.DBType)
                Else
                    Teacherlst_All.Load_col("", False, NA_Globals.DBType)
                End If

                ' State-specific reports are removed from the catalog for other states: the Oregon
                ' entries unless State is "OR", the Texas entry unless it is "TX", compared
                ' ignoring case. Removal shifts later positions, so indexes taken from Get_RptList
                ' before this set no longer line up; on a repeated set Get_Index returns -1 and
                ' nothing else is removed.
                If Not Lcl_School.State = "OR" Then
                    ix = Get_Index("OregonCompl")
                    If ix > -1 Then
                        allRpts.RemoveAt(ix)
                    End If

                    ix = Get_Index("Oregon_SecH")
                    If ix > -1 Then
                        allRpts.RemoveAt(ix)
                    End If
                End If

                ' Same removal rule for the Texas report, using sub-number 0 as catalogued.
                If Not Lcl_School.State = "TX" Then
                    ix = Get_Index("TexasCompl")
                    If ix > -1 Then
                        allRpts.RemoveAt(ix)
                    End If
                End If
            Catch ex As Exception
                ' An exception skips the rest of the setter, e.g. a failure loading medications
                ' also skips the school list, teacher load and state filtering. The error is
                ' written to the log only when tracing is on, and the caller gets no exception.
                If naTrace Then Logit.LogMulti("Share_Data: Error - " +
                                               ex.Message)
            End Try

        End Set

    End Property

    ''' <summary>
    ''' Replaces the shared error handler without touching DB_Access.Error_Hndlr, which Share_Data
    ''' copies separately.
    ''' </summary>
    Public Property Share_Err() As Error_Handler
        ' ---------------------------------------------------------------------
        '   share error handler object
        ' ---------------------------------------------------------------------
        Get
            Return errhdlr
        End Get

        Set(ByVal value As Error_Handler)
            errhdlr = value
        End Set

    End Property

    ''' <summary>
    ''' Setting also stamps the report version fields on the new globals object, so value must not
    ''' be Nothing. Catalog labels already built from the old globals, such as the med-code label
    ''' and the administrator-only entry, are not rebuilt.
    ''' </summary>
    Public Property Share_Globs() As clsGlobals
        ' ---------------------------------------------------------------------
        '   share globals object
        ' ---------------------------------------------------------------------
        Get
            Return NA_Globals
        End Get

        Set(ByVal value As clsGlobals)
            NA_Globals = value

            NA_Globals.VersionNo_rpt = "4.40.00"
            NA_Globals.VersionDate_rpt = #8/11/2014#
        End Set

    End Property

    ''' <summary>
    ''' The getter returns the list registered by the latest constructor or setter, which may be a
    ''' different instance than this one.
    ''' </summary>
    Public Property Share_Rpts() As clsRptList
        ' ---------------------------------------------------------------------
        '   share the reports list object
        ' ---------------------------------------------------------------------
        Get
            Return Open_IRpts
        End Get

        Set(ByVal value As clsRptList)
            ' The setter replaces the registered list; any later constructor registers its own
            ' instance again through Init.
            Open_IRpts = Nothing
            Open_IRpts = value
        End Set

    End Property

    ''' <summary>
    ''' Shorthand that opens the report with student key -1.
    ''' </summary>
    Public Shared Sub Submit(ByVal keyname As String)

        Submit(keyname, -1)

    End Sub

    ''' <summary>
    ''' Opens a new PrtRpt window, sets the student key, shows the window and only then assigns the
    ''' report key, so the window is already visible when Set_Report receives it.
    ''' </summary>
    Public Shared Sub Submit(ByVal keyname As String, ByVal studKey As Integer)
        ' ---------------------------------------------------------------------
        ' report submission from CV4...
        ' ---------------------------------------------------------------------
        Dim rptWindow As New PrtRpt

        rptWindow.Student_Key = studKey
        rptWindow.Show()
        rptWindow.Set_Report = keyname

    End Sub

End Class
