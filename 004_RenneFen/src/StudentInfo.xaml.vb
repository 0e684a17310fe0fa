' Declares the state for a WPF window that shows one student's records, with no methods of its
' own. The fields hold the current student, the student and teacher lists, one display handler per
' lookup list or record kind, and Boolean flags. Constants and enums give names to screen-type
' indexes, a result string, procedure numbers and a medication status.
Imports NAV4_DBAcc
Imports System.Reflection
Imports DorvaLor
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Drawing
Partial Public Class StudentInfo
    Inherits System.Windows.Window
#Region "Shared Vars"
    ''' <summary>
    ''' The % type character makes each of these four fields an Integer, so each starts at 0.
    ''' </summary>
    Private lastTop%, lastLeft%, lastHt%, lastWid%
    ''' <summary>
    ''' WithEvents lets methods declared with Handles tmr_Alerts receive this timer's events, and a
    ''' DispatcherTimer raises Tick on the window's UI thread.
    ''' </summary>
    Friend WithEvents tmr_Alerts As System.Windows.Threading.DispatcherTimer

    Dim studlst_cur As StudLst, Tchrlst_cur As Teachers
    Dim cur_stud As Student
    Dim HW_Vals As HtsWts

    Dim studHdlr As clsHandleStuds

    Dim VaccineNotes As ExtDocuments

#End Region
#Region "Module Level Info Handlers"
    Dim inProc As ProgProc

    Dim disp_SL_Custom0 As dispSimpleList
    Dim disp_SL_Custom1 As dispSimpleList
    Dim disp_SL_Custom2 As dispSimpleList
    Dim disp_SL_Custom3 As dispSimpleList
    Dim disp_SL_ImmExempts As dispSimpleList
    Dim disp_SL_TBInds As dispSimpleList

    Dim disp_SL_DosesDosage As dispSimpleList
    Dim disp_SL_DosesFreq As dispSimpleList
    Dim disp_SL_DosesRoute As dispSimpleList
    Dim disp_SL_ProcFreq As dispSimpleList
    Dim disp_SL_TrackBroughtBy As dispSimpleList
    Dim disp_SL_MedDisp As dispSimpleList
    Dim disp_SL_CreatedBy As dispSimpleList


    Dim disp_AA2_Descrip As dispAA2Notes
    Dim disp_Meds As dispMeds
    Dim disp_MedDoses As dispMedDoses
    Dim disp_MedTracks As dispMedTracks
    Dim disp_AlertsAllergies As dispProcs
    Dim disp_Procs As dispProcs

    Dim disp_ProcDtls As dispProcDtls
    Dim disp_IHPs As dispIHPs
    Dim disp_IHPDtls As dispIHPDtls
    Dim disp_Imms As dispImms
    Dim disp_Visits As dispVisits
    Dim disp_ScrnRecs As dispScrnRecs

    Dim disp_SL_SignsSymptoms As dispSimpleList

    Dim disp_Spinals As dispSpinals

    Dim shared_CheckState_Imms As dispSimpleItem
    Dim shared_TBState_Imms As dispSimpleItem

#End Region
#Region "Other Module variables"
    ''' <summary>
    ''' Reference-type fields such as these lists start as Nothing and must be assigned before their
    ''' first Add.
    ''' </summary>
    Dim ImmNotes As List(Of TxtNum)

    Dim docs2BDeleted As List(Of String)
    Dim PrevTab As System.Windows.Controls.TabItem

    Dim StartUp_Shutdown As Boolean
    Dim prog_ctrl As Boolean
    Dim scrnDate_ForceTab As Boolean

    Dim lvFillList As String
    Dim lvTabWasLastKey As Boolean
    Dim lastVisitSelected As Integer
    Dim allowAddStudent As Boolean
    Dim allowArchStudent As Boolean
    Dim allowRecordsDel As Boolean

    ' Re-entry guards: each is True only while the handler that sets it runs.
    Dim closingNow As Boolean
    Dim edit_busy As Boolean
    Dim setting_ScrnType As Boolean
    Dim reload_screen As Boolean
    ''' <summary>
    ''' Several Boolean fields share each of these lines, and all of them start as False.
    ''' </summary>
    Dim setScrnBusy As Boolean, eapSelBusy As Boolean, ihpSelBusy As Boolean
    Dim b_chkCustomYN As Boolean, b_chkCornealReflex As Boolean
    Dim _InUse_Graph As Boolean, _InUse_GrpScr As Boolean, _InUse_ScrnNotice As Boolean
    Dim _InUse_Visit As Boolean, _InUse_VisitDetail As Boolean, _InUse_AddIHP As Boolean

    ' Blood pressure percentile tables, loaded on first use by Update_BP_Stats.
    Dim BPs As BloodPressures

    ''' <summary>
    ''' Const needs Screen_Types members to be compile-time constants, and the Integer type lets
    ''' these be compared with plain indexes.
    ''' </summary>
    Private Const NDX_SPINAL As Integer = Screen_Types.Spinal
    Private Const NDX_HT_WT As Integer = Screen_Types.HtWt
    Private Const NDX_VITALS As Integer = Screen_Types.BloodPress
    Private Const RSLT_FAIL As String = "Fail"

    ' Procedure numbers (the Tag of cbo_Procedure's items, Procedure.Proc_No) of Set_AuxProcCntrls' cases.
    Private Enum ProcNums
        ''' <summary>
        ''' The explicit values have gaps, so each one must equal a stored Proc_No exactly.
        ''' </summary>
        Enteral_Feeding = 3
        Oxygen = 5
        Pulse_oximetry = 6
        Glycogen_miniDose = 9
        Checking_Blood_Glucose = 10
        When_to_Call_the_Physician = 14
        Seizure_Response = 15
        On_Field_Trips = 20
        Other_Procedure = 22
        Checking_Blood_Glucose_and_Administering_Insulin = 23
    End Enum

    ' MedGeneral.Status: 2 is current (started, not yet ended).
    Private Enum Med_Status
        ''' <summary>
        ''' Converting any other status number to this enum raises no error but matches no named
        ''' member.
        ''' </summary>
        Active = 2
    End Enum

#End Region
#Region "Controls"

#End Region

End Class
