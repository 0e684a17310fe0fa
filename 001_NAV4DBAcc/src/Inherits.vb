' Declares shared contracts for database records, report definitions and selectable lists.
' IdbTable describes a record that fills itself from a SqlDataReader, builds its own update SQL
' and loads sub-data for a database type. INAReport describes a report by its type, sub-type, sort
' order, SQL, data and output destination, using nested enums to encode those choices. The Flags
' enums use power-of-two values so choices combine with Or, and their alias names share values, so
' several names map onto one bit. IdispList covers counting, selecting, checking and sorting items
' in a list.
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports System.Windows.Controls

''' <summary>
''' ComVisible(False) keeps the interface hidden from COM clients even if the assembly is
''' COM-visible.
''' </summary>
<ComVisible(False)>
Public Interface IdbTable
    Function BuildUpdateStatement() As String
    Sub FillSQL(ByRef dr As SqlClient.SqlDataReader)
    Sub GetSubData(dbTyp As Short)
End Interface

<ComVisible(False)>
Public Interface INAReport
    ''' <summary>
    ''' Destinations combine, so naViewer Or naPrinter gives 3 and sends to both; ToDisk and File
    ''' are both aliases of naExport (4).
    ''' </summary>
    <Flags> Enum INADestination
        None = 0
        naViewer = 1
        naPrinter = 2
        naExport = 4
        ' Names the reports use
        Printer = naPrinter
        ToDisk = naExport
        File = naExport
    End Enum

    ''' <summary>
    ''' No Flags attribute here: a report has one export format at a time, numbered 0 to 5.
    ''' </summary>
    Enum INARptFormat
        naTxt = 0
        naRtf = 1
        naHtm = 2
        naPdf = 3
        naXls = 4
        naTif = 5
        ' Names the reports use
        Text = naTxt
        Rtf = naRtf
        Html = naHtm
        Pdf = naPdf
        Excel = naXls
        Tiff = naTif
    End Enum

    ''' <summary>
    ''' Aliases share bits, so Diagnoses, Record and Students all equal naStudent (1) and cannot be
    ''' told apart once stored; Other equals None (0).
    ''' </summary>
    <Flags> Enum INARptType
        None = 0        '  None / options
        naStudent = 1
        naClinicVisit = 2
        naAdministrative = 4
        naFormLetter = 8
        naImmunization = 16
        naScreening = 32
        ' Names the catalogue and the program use
        Record = naStudent
        Student = naStudent
        Students = naStudent
        rtStudent = naStudent
        Diagnoses = naStudent
        Visit = naClinicVisit
        Visits = naClinicVisit
        rtVisit = naClinicVisit
        Visit_Dtl = naClinicVisit
        GenericVisits = naClinicVisit
        Count = naAdministrative
        Admin = naAdministrative
        rtAdmin = naAdministrative
        Operations = naAdministrative
        Letter = naFormLetter
        rtLetter = naFormLetter
        Immun = naImmunization
        Immunizations = naImmunization
        rtImmunization = naImmunization
        Screen = naScreening
        Screenings = naScreening
        rtScreening = naScreening
        Other = None
    End Enum

    ''' <summary>
    ''' Any, ALL, Abnormal and FailIncomp all equal naAll (1), and Document equals naAcanthosis
    ''' (32).
    ''' </summary>
    <Flags> Enum INARptSubType
        None = 0
        naAll = 1
        naVision = 2        '  PAS - Pre-screen assessment
        naHearing = 4
        naHtWt = 8
        naSpinal = 16       '  Scoliosis
        naAcanthosis = 32
        naBloodPress = 64
        naDental = 128
        naHeadLice = 256
        naDrug = 512        '  = 2 ^ 9
        naCombined = 1024   '  CombinedTest Visit (Screening)
        ' Names the catalogue and the program use; Any, Abnormal and FailIncomp reports serve
        ' every screening
        Any = naAll
        ALL = naAll
        Abnormal = naAll
        FailIncomp = naAll
        Vision = naVision
        Hearing = naHearing
        Measurement = naHtWt
        HT_WT = naHtWt
        Scoliosis = naSpinal
        SPINAL = naSpinal
        ACANTHOSIS = naAcanthosis
        Document = naAcanthosis
        BLOOD_PRESSURE = naBloodPress
        Dental = naDental
        HEADLICE = naHeadLice
        DRUG_ALCOHOL = naDrug
        Other = None
    End Enum

    ''' <summary>
    ''' Sort flags combine, so naLastName Or naGrade gives 3; the highest bit is naImmExemption
    ''' (8192).
    ''' </summary>
    <Flags> Enum INASrtOrder
        None = 0
        naLastName = 1
        naGrade = 2
        naTGrade = 4
        naTeacher = 8
        naDOB = 16
        naStudentID = 32
        '  for clinic sub-report
        naVisitType = 64
        naVisitDate = 128
        '  for form sub-report:
        naReleasedTo = 256
        '  for immunization:
        naImmunz = 512
        '  for Administrative Rpt
        naOther = 1024
        naSchool = 2048
        naImmDeferDate = 4096
        naImmExemption = 8192
    End Enum

    Property ReportType() As INARptType
    ''' <summary>
    ''' ReportSubType is a Short; every sub-type bit together sums to 2047, well within its range.
    ''' </summary>
    Property ReportSubType() As Short
    Property SubReportNo() As Short

    Property ReportName() As String
    Property Title() As String
    Property ShortDescrip() As String
    Property RecordDescrip() As String
    ''' <summary>
    ''' AllowedSorts is a Short; all INASrtOrder bits together sum to 16383, below the Short limit
    ''' of 32767.
    ''' </summary>
    Property AllowedSorts() As Short
    Property AllowedInput() As String
    Property keyname() As String
    Property NoCopies() As Short
    Property ByPassRptForm() As Boolean
    Property Flags() As Short
    Property SqlStmt() As String
    Property OrderBy() As String
    Property MainTable() As String
    Property TableList() As Collection(Of String)
    Property Recordset() As DataTable
    Property NameAddr() As String
    Property BodyText() As String
    Property Destination() As INADestination
    Property ExportFmt() As INARptFormat
    Property FileName() As String
    Property ReviewFlag() As Short
    Property ReviewWho() As String
    Property ReviewReason() As String
    Property ReviewType() As Short

    ''' <summary>
    ''' Both RetrieveData and GetSQLStatement take typ ByRef, so implementations may change the
    ''' caller's value.
    ''' </summary>
    Function RetrieveData(ByRef typ As Short) As Integer

    Sub Submit()

    Function GetSQLStatement(ByRef typ As Short) As String
End Interface

Public Interface IdispList
    Function Count() As Integer
    Function CountSelected() As Integer
    Sub deSelectAll()
    ''' <summary>
    ''' deSelectAll is overloaded to clear selection in the list itself, in a ComboBox or in a
    ''' ListView.
    ''' </summary>
    Sub deSelectAll(cbo As ComboBox)
    Sub deSelectAll(lv As ListView)
    Function FirstSelectedIndex() As Integer
    Function Get_Index(txt As String) As Integer
    Sub PutChecks2Top()
    Sub SetChecked(indx As Integer, bool As Boolean)
    Sub SetSelected(indx As Integer, bool As Boolean)
    Sub SortByChecked()
    ''' <summary>
    ''' noReverse defaults to False when omitted.
    ''' </summary>
    Sub SortByField(fldName As String, Optional noReverse As Boolean = False)
    Sub SortBySelected()
End Interface
