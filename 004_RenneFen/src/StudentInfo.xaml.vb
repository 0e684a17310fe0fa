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
    ''' The % type character makes all four of these Integer. If a Double is assigned, Visual Basic
    ''' rounds half to even, so 10.5 is stored as 10 and 11.5 as 12; such an assignment compiles
    ''' only with Option Strict Off.
    ''' </summary>
    Private lastTop%, lastLeft%, lastHt%, lastWid%
    ''' <summary>
    ''' A DispatcherTimer raises Tick on the dispatcher of the thread that created it. When it is
    ''' made on the window's thread, its handler can touch controls without Invoke. A busy thread
    ''' delays the tick rather than running it alongside other work.
    ''' </summary>
    Friend WithEvents tmr_Alerts As System.Windows.Threading.DispatcherTimer

    Dim studlst_cur As StudLst, Tchrlst_cur As Teachers
    ''' <summary>
    ''' This holds Nothing until a student is assigned, and every reader has to allow for that case.
    ''' </summary>
    Dim cur_stud As Student
    Dim HW_Vals As HtsWts

    Dim studHdlr As clsHandleStuds

    Dim VaccineNotes As ExtDocuments

#End Region
#Region "Module Level Info Handlers"
    ''' <summary>
    ''' Each of these handler fields is Nothing until assigned. A call through one before then
    ''' throws NullReferenceException.
    ''' </summary>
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
    ''' Both lists are Nothing until created with New, so calling Add on either before then throws.
    ''' </summary>
    Dim ImmNotes As List(Of TxtNum)

    Dim docs2BDeleted As List(Of String)
    ''' <summary>
    ''' This is Nothing until a tab has been recorded, so any comparison with it has to allow for
    ''' Nothing.
    ''' </summary>
    Dim PrevTab As System.Windows.Controls.TabItem

    ''' <summary>
    ''' This starts False, as do the two flags below it.
    ''' </summary>
    Dim StartUp_Shutdown As Boolean
    Dim prog_ctrl As Boolean
    Dim scrnDate_ForceTab As Boolean

    ''' <summary>
    ''' This starts as Nothing, not as an empty string. The = operator treats Nothing and "" as
    ''' equal, but calling a member such as Length on Nothing throws.
    ''' </summary>
    Dim lvFillList As String
    Dim lvTabWasLastKey As Boolean
    ''' <summary>
    ''' This starts at 0, so before anything is stored it cannot be told apart from a stored 0.
    ''' </summary>
    Dim lastVisitSelected As Integer
    ''' <summary>
    ''' All three start False, so adding, archiving and deleting stay refused until something sets
    ''' them True.
    ''' </summary>
    Dim allowAddStudent As Boolean
    Dim allowArchStudent As Boolean
    Dim allowRecordsDel As Boolean

#End Region
#Region "Controls"
    Friend WithEvents lbl_Student As System.Windows.Controls.Label
    Friend WithEvents txt_StudID_LU As System.Windows.Controls.TextBox
    Friend WithEvents lbl_DobAgeGrd As System.Windows.Controls.Label
    Friend WithEvents cmd_Quit As System.Windows.Controls.Button
    Friend WithEvents cbo_PrintList As System.Windows.Controls.ComboBox
    Friend WithEvents exp_Gender As System.Windows.Controls.Expander
    Friend WithEvents grd_Gen0 As System.Windows.Controls.Grid
    Friend WithEvents grd_Gen1 As System.Windows.Controls.Grid
    Friend WithEvents lv_CustomList_0 As System.Windows.Controls.ListView
    Friend WithEvents gv_CustomList_0 As System.Windows.Controls.GridView
    Friend WithEvents lv_CustomList_0_Hdr As System.Windows.Controls.GridViewColumn
    Friend WithEvents lv_CustomList_1 As System.Windows.Controls.ListView
    Friend WithEvents gv_CustomList_1 As System.Windows.Controls.GridView
    Friend WithEvents lv_CustomList_1_Hdr As System.Windows.Controls.GridViewColumn
    Friend WithEvents lv_CustomList_2 As System.Windows.Controls.ListView
    Friend WithEvents gv_CustomList_2 As System.Windows.Controls.GridView
    Friend WithEvents lv_CustomList_2_Hdr As System.Windows.Controls.GridViewColumn
    Friend WithEvents lv_CustomList_3 As System.Windows.Controls.ListView
    Friend WithEvents gv_CustomList_3 As System.Windows.Controls.GridView
    Friend WithEvents lv_CustomList_3_Hdr As System.Windows.Controls.GridViewColumn
    ''' <summary>
    ''' RadioButtons with no GroupName are mutually exclusive only among siblings in the same parent
    ''' panel.
    ''' </summary>
    Friend WithEvents opt_Relation_0 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Relation_1 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Relation_2 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Relation_3 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Relation_4 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_DocType_0 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_DocType_1 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_DocType_2 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_DocType_3 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_DocType_4 As System.Windows.Controls.RadioButton
    Friend WithEvents cmd_Contacts_0 As System.Windows.Controls.Button
    Friend WithEvents gb_ContactType As System.Windows.Controls.GroupBox
    Friend WithEvents lbl_RelPhone_0 As System.Windows.Controls.Label
    Friend WithEvents opt_AA2_Alert As System.Windows.Controls.RadioButton
    Friend WithEvents opt_AA2_Allergy As System.Windows.Controls.RadioButton
    Friend WithEvents opt_AA2_HH As System.Windows.Controls.RadioButton
    Friend WithEvents opt_AA2_Comments As System.Windows.Controls.RadioButton
    Friend WithEvents chk_ShowAllAA2s As System.Windows.Controls.CheckBox
    Friend WithEvents sp_AlertList As System.Windows.Controls.StackPanel
    Friend WithEvents lbl_AA2_Type As System.Windows.Controls.Label
    Friend WithEvents cbo_AA2 As System.Windows.Controls.ComboBox
    Friend WithEvents txt_AA2 As System.Windows.Controls.TextBox
    Friend WithEvents dp_AA2_Dates As System.Windows.Controls.DockPanel
    Friend WithEvents txt_AA2_Date_0 As System.Windows.Controls.TextBox
    Friend WithEvents txt_AA2_Date_1 As System.Windows.Controls.TextBox
    Friend WithEvents chk_PE_Excused As System.Windows.Controls.CheckBox
    Friend WithEvents dg_AA2_Descrip As DataGrid_SpedUp
    ''' <summary>
    ''' A DataGridComboBoxColumn is not in the visual tree and inherits no DataContext, so an
    ''' ItemsSource binding that relies on either finds nothing. Its ItemsSource has to be set from
    ''' code or from a static resource, and holding the column in a field allows that.
    ''' </summary>
    Friend WithEvents dg_cbo_EnteredBy As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents txt_AA2Notes As System.Windows.Controls.TextBox
    Friend WithEvents grd_Meds As System.Windows.Controls.Grid
    Friend WithEvents cmd_MedChg As System.Windows.Controls.Button
    Friend WithEvents cmd_MedAdd As System.Windows.Controls.Button
    Friend WithEvents cbo_ShowMeds As System.Windows.Controls.ComboBox
    Friend WithEvents gv_MedsList As System.Windows.Controls.GridView
    Friend WithEvents cmd_MedSSChg As System.Windows.Controls.Button
    Friend WithEvents dg_cbo_DosesDosage As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesFreq As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesRoute As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents cbo_Medlist As System.Windows.Controls.ComboBox
    Friend WithEvents txt_Medlist As System.Windows.Controls.TextBox
    Friend WithEvents txt_MedNum As System.Windows.Controls.TextBox
    Friend WithEvents cbo_MedMeasure As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_MedRelease As System.Windows.Controls.ComboBox
    Friend WithEvents chk_Phys_Sig_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Phys_Sig_1 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Student_Take_Home As System.Windows.Controls.CheckBox
    Friend WithEvents chk_SHARS_Med As System.Windows.Controls.CheckBox
    Friend WithEvents txt_Med_Instructions As System.Windows.Controls.TextBox
    Friend WithEvents exp_MedCounts As System.Windows.Controls.Expander
    Friend WithEvents dg_cbo_MedDisposition As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents dg_cbo_TrackBrought As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents cmd_ProcChg As System.Windows.Controls.Button
    Friend WithEvents cmd_ProcAdd As System.Windows.Controls.Button
    Friend WithEvents gv_ProcsList As System.Windows.Controls.GridView
    Friend WithEvents lvCol_ProcName As System.Windows.Controls.GridViewColumn
    Friend WithEvents dg_cbo_ProcFreq As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents cbo_Procedure As System.Windows.Controls.ComboBox
    Friend WithEvents txt_Procedure As System.Windows.Controls.TextBox
    Friend WithEvents txt_ProcNotes As System.Windows.Controls.TextBox
    Friend WithEvents Lbl_SI_121 As System.Windows.Controls.Label
    Friend WithEvents cbo_ProcCbo_0 As System.Windows.Controls.ComboBox
    Friend WithEvents Lbl_SI_120 As System.Windows.Controls.Label
    Friend WithEvents lst_ProcLst As System.Windows.Controls.ListBox
    Friend WithEvents Lbl_SI_122 As System.Windows.Controls.Label
    Friend WithEvents cbo_ProcCbo_3 As System.Windows.Controls.ComboBox
    Friend WithEvents chk_Procchk_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Procchk_1 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Procchk_2 As System.Windows.Controls.CheckBox
    Friend WithEvents Lbl_SI_126 As System.Windows.Controls.Label
    Friend WithEvents txt_ProcTxt_0 As System.Windows.Controls.TextBox
    Friend WithEvents Lbl_SI_129 As System.Windows.Controls.Label
    Friend WithEvents txt_ProcTxt_4 As System.Windows.Controls.TextBox
    Friend WithEvents Lbl_SI_123 As System.Windows.Controls.Label
    Friend WithEvents txt_ProcTxt_1 As System.Windows.Controls.TextBox
    Friend WithEvents cbo_ProcCbo_1 As System.Windows.Controls.ComboBox
    Friend WithEvents Lbl_SI_127 As System.Windows.Controls.Label
    Friend WithEvents Lbl_SI_124 As System.Windows.Controls.Label
    Friend WithEvents txt_ProcTxt_2 As System.Windows.Controls.TextBox
    Friend WithEvents cbo_ProcCbo_2 As System.Windows.Controls.ComboBox
    Friend WithEvents Lbl_SI_128 As System.Windows.Controls.Label
    Friend WithEvents Lbl_SI_125 As System.Windows.Controls.Label
    Friend WithEvents txt_ProcTxt_3 As System.Windows.Controls.TextBox
    Friend WithEvents cbo_ProcCbo_4 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_ProcPerformer_1 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_ProcPerformer_2 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_ProcLocn As System.Windows.Controls.ComboBox
    Friend WithEvents txt_ProcLocn As System.Windows.Controls.TextBox
    Friend WithEvents cbo_ProcSupplies As System.Windows.Controls.ComboBox
    Friend WithEvents txt_ProcSupplies As System.Windows.Controls.TextBox
    Friend WithEvents cbo_ProcSelfCare As System.Windows.Controls.ComboBox
    Friend WithEvents chk_ProcParentPerm As System.Windows.Controls.CheckBox
    Friend WithEvents chk_ProcMedOrders As System.Windows.Controls.CheckBox
    Friend WithEvents chk_LatexAllergy As System.Windows.Controls.CheckBox
    Friend WithEvents chk_SHARS_Proc As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Exempts As System.Windows.Controls.CheckBox
    Friend WithEvents lbl_Assess_Date As System.Windows.Controls.Label
    Friend WithEvents txt_Assess_Date As System.Windows.Controls.TextBox
    Friend WithEvents lbl_SI_Immstat_1 As System.Windows.Controls.Label
    Friend WithEvents lbl_SI_Immstat_0 As System.Windows.Controls.Label
    Friend WithEvents lbl_SI_Immstat_2 As System.Windows.Controls.Label
    Friend WithEvents lbl_TBInduration As System.Windows.Controls.Label
    Friend WithEvents cbo_TBInduration As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_ImmNotes As System.Windows.Controls.Label
    Friend WithEvents dg_cbo_ImmsExempts As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents cmd_AddScrn As System.Windows.Controls.Button
    Friend WithEvents cmd_DelScrn As System.Windows.Controls.Button
    Friend WithEvents cmd_GrpInsert As System.Windows.Controls.Button
    Friend WithEvents cbo_Screen_by As System.Windows.Controls.ComboBox
    Friend WithEvents txt_ScrnDate As System.Windows.Controls.TextBox
    ''' <summary>
    ''' The same bubbling applies here. A change on this inner TabControl also bubbles on to any
    ''' TabControl that contains it.
    ''' </summary>
    Friend WithEvents tab_Scr As System.Windows.Controls.TabControl
    Friend WithEvents Tab_Scr_Vision As System.Windows.Controls.TabItem
    Friend WithEvents grd_ScrnVis As System.Windows.Controls.Grid
    Friend WithEvents cbo_Vision_1 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_Vision_0 As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_Vision_2 As System.Windows.Controls.ComboBox
    Friend WithEvents Opt_Lens_0 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Lens_1 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Lens_2 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Distance_1 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Distance_0 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Distance_2 As System.Windows.Controls.RadioButton
    Friend WithEvents grd_ScrnOther As System.Windows.Controls.Grid
    Friend WithEvents cbo_Chart As System.Windows.Controls.ComboBox
    Friend WithEvents txt_Chart As System.Windows.Controls.TextBox
    Friend WithEvents gb_Cover_Uncover As System.Windows.Controls.GroupBox
    Friend WithEvents chk_NoEyeMove As System.Windows.Controls.CheckBox
    Friend WithEvents chk_EyeMove As System.Windows.Controls.CheckBox
    Friend WithEvents lbl_AutoScrnDev As System.Windows.Controls.Label
    Friend WithEvents cbo_AutoScrnDev As System.Windows.Controls.ComboBox
    Friend WithEvents lv_SignsSymptoms As System.Windows.Controls.ListView
    Friend WithEvents gv_SignsSymptoms As System.Windows.Controls.GridView
    Friend WithEvents lv_SignsSymptoms_Hdr As System.Windows.Controls.GridViewColumn
    Friend WithEvents gb_CornealLightReflex As System.Windows.Controls.GroupBox
    Friend WithEvents chk_Corneal_Centered As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Corneal_NotCentered As System.Windows.Controls.CheckBox
    Friend WithEvents Tab_Scr_Hearing As System.Windows.Controls.TabItem
    Friend WithEvents cbo_dbs As System.Windows.Controls.ComboBox
    Friend WithEvents chk_Hearing_Caption_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_1 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_Caption_1 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_3 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_2 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_Caption_2 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_5 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_4 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_Caption_3 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_7 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_6 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_Caption_4 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_9 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Hearing_8 As System.Windows.Controls.CheckBox
    Friend WithEvents Tab_Scr_HtWt As System.Windows.Controls.TabItem
    Friend WithEvents lbl_Scrn_HtWtDescr_0 As System.Windows.Controls.Label
    Friend WithEvents txt_HtWt_0 As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_1 As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_2 As System.Windows.Controls.TextBox
    Friend WithEvents cmd_Graph As System.Windows.Controls.Button
    Friend WithEvents lbl_Scrn_HtWtDescr_1 As System.Windows.Controls.Label
    Friend WithEvents lbl_Scrn_HtWtDescr_2 As System.Windows.Controls.Label
    Friend WithEvents lbl_Scrn_HtWtDescr_3 As System.Windows.Controls.Label
    Friend WithEvents lbl_Scrn_HtWtDescr_7 As System.Windows.Controls.Label
    Friend WithEvents Tab_Scr_Spinal As System.Windows.Controls.TabItem
    Friend WithEvents Opt_Spinal_0 As System.Windows.Controls.RadioButton
    Friend WithEvents Opt_Spinal_1 As System.Windows.Controls.RadioButton
    Friend WithEvents chk_ScrnSpnl_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_ScrnSpnl_1 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_ScrnSpnl_2 As System.Windows.Controls.CheckBox
    Friend WithEvents cbo_Scoliometer As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_SpinalCat As System.Windows.Controls.Label
    ''' <summary>
    ''' By default a DataGridCheckBoxColumn needs one click to select the cell and a second click to
    ''' toggle the box.
    ''' </summary>
    Friend WithEvents dg_Spinal_Right As System.Windows.Controls.DataGridCheckBoxColumn
    Friend WithEvents dg_Spinal_Left As System.Windows.Controls.DataGridCheckBoxColumn
    Friend WithEvents Tab_Scr_Acanthosis As System.Windows.Controls.TabItem
    Friend WithEvents chk_AN_PriorTreatment As System.Windows.Controls.CheckBox
    Friend WithEvents chk_AN_present As System.Windows.Controls.CheckBox
    Friend WithEvents lbl_AcanthDegree As System.Windows.Controls.Label
    Friend WithEvents cbo_AcanthDegree As System.Windows.Controls.ComboBox
    Friend WithEvents txt_BloodPressure_0 As System.Windows.Controls.TextBox
    Friend WithEvents txt_BloodPressure_1 As System.Windows.Controls.TextBox
    Friend WithEvents txt_BloodPressure_2 As System.Windows.Controls.TextBox
    Friend WithEvents txt_BloodPressure_3 As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_10 As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_11 As System.Windows.Controls.TextBox
    Friend WithEvents Tab_Scr_HeadLice As System.Windows.Controls.TabItem
    Friend WithEvents lbl_Scrn_HLDescr As System.Windows.Controls.Label
    Friend WithEvents lv_ObsrvListHL As System.Windows.Controls.ListView
    Friend WithEvents gv_ObsrvListHL As System.Windows.Controls.GridView
    Friend WithEvents Tab_Scr_Dental As System.Windows.Controls.TabItem
    Friend WithEvents lv_ObsrvListDental As System.Windows.Controls.ListView
    Friend WithEvents gv_ObsrvListDental As System.Windows.Controls.GridView
    Friend WithEvents Tab_Scr_BP As System.Windows.Controls.TabItem
    Friend WithEvents lbl_BP_GndrAge As System.Windows.Controls.Label
    Friend WithEvents txt_BloodPress_0 As System.Windows.Controls.TextBox
    Friend WithEvents txt_BloodPress_1 As System.Windows.Controls.TextBox
    Friend WithEvents lbl_BP_Assess As System.Windows.Controls.Label
    Friend WithEvents txt_BP_Pulse As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_20 As System.Windows.Controls.TextBox
    Friend WithEvents txt_HtWt_21 As System.Windows.Controls.TextBox
    Friend WithEvents Tab_Scr_drug As System.Windows.Controls.TabItem
    Friend WithEvents txt_DrugTime As System.Windows.Controls.TextBox
    Friend WithEvents cbo_DrugReason As System.Windows.Controls.ComboBox
    Friend WithEvents cbo_DrugResult As System.Windows.Controls.ComboBox
    Friend WithEvents chk_Drug_Notify As System.Windows.Controls.CheckBox
    Friend WithEvents txt_ScrnNotes As System.Windows.Controls.TextBox
    Friend WithEvents dg_ScrnHist_Col1 As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents dg_ScrnHist_Col2 As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents gb_Screen_1 As System.Windows.Controls.GroupBox
    Friend WithEvents chk_ScrnRes_Pass As System.Windows.Controls.CheckBox
    Friend WithEvents chk_ScrnRes_Fail As System.Windows.Controls.CheckBox
    Friend WithEvents gb_Screen_0 As System.Windows.Controls.GroupBox
    Friend WithEvents chk_Disposition_0 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_Disposition_1 As System.Windows.Controls.CheckBox
    Friend WithEvents cbo_Under_Care As System.Windows.Controls.ComboBox
    Friend WithEvents chk_Disposition_2 As System.Windows.Controls.CheckBox
    Friend WithEvents chk_LiceTreatment As System.Windows.Controls.CheckBox
    Friend WithEvents cbo_SpinalCare As System.Windows.Controls.ComboBox
    Friend WithEvents opt_Time_0 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_7 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_1 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_2 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_3 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_4 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_5 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_6 As System.Windows.Controls.RadioButton
    Friend WithEvents opt_Time_8 As System.Windows.Controls.RadioButton
    Friend WithEvents txt_VisitDates_0 As System.Windows.Controls.TextBox
    Friend WithEvents txt_VisitDates_1 As System.Windows.Controls.TextBox
    Friend WithEvents lbl_IHPNames As System.Windows.Controls.Label
    Friend WithEvents lbl_VisitTots As System.Windows.Controls.Label
    Friend WithEvents gv_Visits As System.Windows.Controls.GridView
    Friend WithEvents cbo_ShowIHPs As System.Windows.Controls.ComboBox
    Friend WithEvents lv_IHPsList As System.Windows.Controls.ListView
    Friend WithEvents gv_IHPsList As System.Windows.Controls.GridView
    Friend WithEvents dg_cbo_IHPCreatedBy As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents gb_CarePlans As System.Windows.Controls.GroupBox
    Friend WithEvents cbo_CarePlans As System.Windows.Controls.ComboBox
    Friend WithEvents txt_CarePlans As System.Windows.Controls.TextBox
    Friend WithEvents txt_IHPNotes As System.Windows.Controls.TextBox
    Friend WithEvents opt_IHPNicNoc As System.Windows.Controls.RadioButton
    Friend WithEvents cbo_IHP As System.Windows.Controls.ComboBox
    Friend WithEvents opt_EAPFreeForm As System.Windows.Controls.RadioButton
    Friend WithEvents cbo_EAP As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_IHPName As System.Windows.Controls.Label
    Friend WithEvents txt_IHPName As System.Windows.Controls.TextBox
    Friend WithEvents chk_IHPMedOrders As System.Windows.Controls.CheckBox
    Friend WithEvents rtb_EAP As NA_rtfEditor.NA_rtfEditor.RTFBox

#End Region

End Class
