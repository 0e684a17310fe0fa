Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Partial Public Class StudentInfoWindow
    Inherits Window

#Region "Controls"
    Friend WithEvents lbl_Student As Label
    Friend WithEvents cbo_Students As ComboBox
    Friend WithEvents txt_StudID_LU As TextBox
    Friend WithEvents lbl_DobAgeGrd As Label
    Friend WithEvents cmd_Quit As Button
    Friend WithEvents cmd_Print As Button
    Friend WithEvents cbo_PrintList As ComboBox
    Friend WithEvents cbo_Grade_0 As ComboBox
    Friend WithEvents cbo_Teacher_0 As ComboBox
    Friend WithEvents tab_SI As TabControl
    Friend WithEvents tab_SI_General As TabItem
    Friend WithEvents txt_Name_0 As TextBox
    Friend WithEvents txt_Name_1 As TextBox
    Friend WithEvents txt_Name_2 As TextBox
    Friend WithEvents txt_Student_ID As TextBox
    Friend WithEvents txt_DOB As TextBox
    Friend WithEvents txt_Enrolled As TextBox
    Friend WithEvents exp_Gender As Expander
    Friend WithEvents opt_Female As RadioButton
    Friend WithEvents opt_Male As RadioButton
    Friend WithEvents grd_GenCentral As Grid
    Friend WithEvents grd_Gen0 As Grid
    Friend WithEvents grd_Gen2 As Grid
    Friend WithEvents txt_SSN As TextBox
    Friend WithEvents txt_MedicaidNo As TextBox
    Friend WithEvents chk_CustomYN_1 As CheckBox
    Friend WithEvents chk_CustomYN_2 As CheckBox
    Friend WithEvents chk_CustomYN_3 As CheckBox
    Friend WithEvents chk_CustomYN_4 As CheckBox
    Friend WithEvents lbl_CustomDate As Label
    Friend WithEvents txt_CustomDate As TextBox
    Friend WithEvents lbl_CustomDate2 As Label
    Friend WithEvents txt_CustomDate2 As TextBox
    Friend WithEvents grd_Gen1 As Grid
    ''' <summary>
    ''' Each of the four custom lists pairs a ListView with its GridView and a single header column.
    ''' The click wiring in OnInitialized names all four one by one, so a fifth list needs its own
    ''' AddHandler line there.
    ''' </summary>
    Friend WithEvents lv_CustomList_0 As ListView
    Friend WithEvents gv_CustomList_0 As GridView
    Friend WithEvents lv_CustomList_0_Hdr As GridViewColumn
    Friend WithEvents lv_CustomList_1 As ListView
    Friend WithEvents gv_CustomList_1 As GridView
    Friend WithEvents lv_CustomList_1_Hdr As GridViewColumn
    Friend WithEvents lv_CustomList_2 As ListView
    Friend WithEvents gv_CustomList_2 As GridView
    Friend WithEvents lv_CustomList_2_Hdr As GridViewColumn
    Friend WithEvents lv_CustomList_3 As ListView
    Friend WithEvents gv_CustomList_3 As GridView
    Friend WithEvents lv_CustomList_3_Hdr As GridViewColumn
    Friend WithEvents cmd_LocatePix As Button
    Friend WithEvents img_Picture As Image
    Friend WithEvents txt_Notes As TextBox
    Friend WithEvents cmd_AddStudent As Button
    Friend WithEvents cmd_DelStudent As Button
    Friend WithEvents tab_SI_Contacts As TabItem
    Friend WithEvents opt_Relation_0 As RadioButton
    Friend WithEvents opt_Relation_1 As RadioButton
    Friend WithEvents opt_Relation_2 As RadioButton
    Friend WithEvents opt_Relation_3 As RadioButton
    Friend WithEvents opt_Relation_4 As RadioButton
    Friend WithEvents opt_DocType_0 As RadioButton
    Friend WithEvents opt_DocType_1 As RadioButton
    Friend WithEvents opt_DocType_2 As RadioButton
    Friend WithEvents opt_DocType_3 As RadioButton
    Friend WithEvents opt_DocType_4 As RadioButton
    Friend WithEvents cmd_Contacts_0 As Button
    Friend WithEvents gb_ContactType As GroupBox
    Friend WithEvents txt_RelName_0 As TextBox
    Friend WithEvents txt_RelName_1 As TextBox
    Friend WithEvents txt_RelName_2 As TextBox
    Friend WithEvents chk_LivesHere As CheckBox
    Friend WithEvents chk_SameAddr As CheckBox
    Friend WithEvents cmd_ContactSameAs As Button
    Friend WithEvents cmd_DelContact As Button
    Friend WithEvents txt_RelAddr_0 As TextBox
    Friend WithEvents txt_RelAddr_1 As TextBox
    Friend WithEvents txt_RelAddr_2 As TextBox
    Friend WithEvents txt_RelAddr_3 As TextBox
    Friend WithEvents txt_RelAddr_4 As TextBox
    Friend WithEvents txt_RelAddr_5 As TextBox
    Friend WithEvents lbl_RelPhone_0 As Label
    Friend WithEvents txt_RelPhone_0 As TextBox
    Friend WithEvents lbl_RelPhone_1 As Label
    Friend WithEvents txt_RelPhone_1 As TextBox
    Friend WithEvents txt_RelPhone_5 As TextBox
    Friend WithEvents lbl_RelPhone_2 As Label
    Friend WithEvents txt_RelPhone_2 As TextBox
    Friend WithEvents lbl_RelPhone_3 As Label
    Friend WithEvents txt_RelPhone_3 As TextBox
    Friend WithEvents txt_RelPhone_4 As TextBox
    Friend WithEvents txt_ContactNotes As TextBox
    Friend WithEvents tab_SI_Alerts2 As TabItem
    Friend WithEvents cmd_AA2Add As Button
    Friend WithEvents gb_AA2 As GroupBox
    Friend WithEvents opt_AA2_Alert As RadioButton
    Friend WithEvents opt_AA2_HH As RadioButton
    Friend WithEvents opt_AA2_Comments As RadioButton
    Friend WithEvents chk_ShowAllAA2s As CheckBox
    Friend WithEvents grd_AA2 As Grid
    Friend WithEvents gv_AA2sList As GridView
    Friend WithEvents lvCol_AA2Name As GridViewColumn
    Friend WithEvents sp_AlertList As StackPanel
    Friend WithEvents lbl_AA2_Type As Label
    Friend WithEvents txt_AA2 As TextBox
    Friend WithEvents dp_AA2_Dates As DockPanel
    Friend WithEvents txt_AA2_Date_0 As TextBox
    Friend WithEvents txt_AA2_Date_1 As TextBox
    Friend WithEvents chk_PE_Excused As CheckBox
    Friend WithEvents dg_AA2_Descrip As DataGrid_SpedUp
    Friend WithEvents dg_cbo_EnteredBy As DataGridComboBoxColumn
    Friend WithEvents txt_AA2Notes As TextBox
    Friend WithEvents tab_SI_Medications As TabItem
    Friend WithEvents grd_Meds As Grid
    Friend WithEvents cmd_MedAdd As Button
    Friend WithEvents cbo_ShowMeds As ComboBox
    Friend WithEvents gv_MedsList As GridView
    Friend WithEvents cmd_MedSSChg As Button
    Friend WithEvents dg_MedDoses As DataGrid
    Friend WithEvents dg_cbo_DosesDosage As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesFreq As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_DosesRoute As DataGridComboBoxColumn
    Friend WithEvents chk_Phys_Sig_0 As CheckBox
    Friend WithEvents chk_Phys_Sig_1 As CheckBox
    Friend WithEvents chk_Student_Take_Home As CheckBox
    Friend WithEvents chk_SHARS_Med As CheckBox
    Friend WithEvents txt_Med_Instructions As TextBox
    Friend WithEvents exp_MedCounts As Expander
    Friend WithEvents dg_MedTrack As DataGrid
    Friend WithEvents dg_cbo_MedDisposition As DataGridComboBoxColumn
    Friend WithEvents dg_cbo_TrackBrought As DataGridComboBoxColumn
    Friend WithEvents tab_SI_Procedures As TabItem
    Friend WithEvents cmd_ProcChg As Button
    Friend WithEvents cmd_ProcAdd As Button
    Friend WithEvents cbo_ShowProcs As ComboBox
    Friend WithEvents lv_ProcsList As ListView
    Friend WithEvents gv_ProcsList As GridView
    Friend WithEvents lvCol_ProcName As GridViewColumn
    Friend WithEvents dg_Procs As DataGrid
    Friend WithEvents dg_cbo_ProcFreq As DataGridComboBoxColumn
    Friend WithEvents cbo_Procedure As ComboBox
    Friend WithEvents txt_Procedure As TextBox
    Friend WithEvents txt_ProcNotes As TextBox
    Friend WithEvents Lbl_SI_121 As Label
    Friend WithEvents cbo_ProcCbo_0 As ComboBox
    Friend WithEvents Lbl_SI_120 As Label
    Friend WithEvents lst_ProcLst As ListBox
    Friend WithEvents Lbl_SI_122 As Label
    Friend WithEvents cbo_ProcCbo_3 As ComboBox
    Friend WithEvents chk_Procchk_0 As CheckBox
    Friend WithEvents chk_Procchk_1 As CheckBox
    Friend WithEvents chk_Procchk_2 As CheckBox
    Friend WithEvents Lbl_SI_126 As Label
    Friend WithEvents txt_ProcTxt_0 As TextBox
    Friend WithEvents Lbl_SI_129 As Label
    Friend WithEvents txt_ProcTxt_4 As TextBox
    Friend WithEvents Lbl_SI_123 As Label
    Friend WithEvents txt_ProcTxt_1 As TextBox
    Friend WithEvents cbo_ProcCbo_1 As ComboBox
    Friend WithEvents Lbl_SI_127 As Label
    Friend WithEvents Lbl_SI_124 As Label
    Friend WithEvents txt_ProcTxt_2 As TextBox
    Friend WithEvents cbo_ProcCbo_2 As ComboBox
    Friend WithEvents Lbl_SI_128 As Label
    Friend WithEvents Lbl_SI_125 As Label
    Friend WithEvents txt_ProcTxt_3 As TextBox
    Friend WithEvents cbo_ProcCbo_4 As ComboBox
    Friend WithEvents Exp_ProcMore As Expander
    Friend WithEvents cbo_ProcPerformer_1 As ComboBox
    Friend WithEvents cbo_ProcPerformer_2 As ComboBox
    Friend WithEvents cbo_ProcLocn As ComboBox
    Friend WithEvents txt_ProcLocn As TextBox
    Friend WithEvents cbo_ProcSupplies As ComboBox
    Friend WithEvents txt_ProcSupplies As TextBox
    Friend WithEvents cbo_ProcSelfCare As ComboBox
    Friend WithEvents chk_ProcParentPerm As CheckBox
    Friend WithEvents chk_ProcMedOrders As CheckBox
    Friend WithEvents chk_LatexAllergy As CheckBox
    Friend WithEvents chk_SHARS_Proc As CheckBox
    Friend WithEvents tab_SI_Immunizations As TabItem
    Friend WithEvents chk_Exempts As CheckBox
    Friend WithEvents lbl_Assess_Date As Label
    Friend WithEvents txt_Assess_Date As TextBox
    Friend WithEvents cmd_ImmunNotice As Button
    Friend WithEvents lbl_SI_Immstat_1 As Label
    Friend WithEvents lbl_SI_Immstat_0 As Label
    Friend WithEvents lbl_SI_Immstat_2 As Label
    Friend WithEvents lbl_TBInduration As Label
    Friend WithEvents cbo_TBInduration As ComboBox
    Friend WithEvents lbl_ImmNotes As Label
    Friend WithEvents txt_ImmNotes As TextBox
    Friend WithEvents dg_Imms As DataGrid_SpedUp
    Friend WithEvents dg_cbo_ImmsExempts As DataGridComboBoxColumn
    Friend WithEvents tab_SI_Screenings As TabItem
    Friend WithEvents cmd_AddScrn As Button
    Friend WithEvents cmd_DelScrn As Button
    Friend WithEvents cmd_GrpInsert As Button
    Friend WithEvents cmd_ScrnNotice As Button
    Friend WithEvents cbo_Screen_by As ComboBox
    Friend WithEvents txt_ScrnDate As TextBox
    Friend WithEvents tab_Scr As TabControl
    Friend WithEvents Tab_Scr_Vision As TabItem
    Friend WithEvents grd_ScrnVis As Grid
    Friend WithEvents grd_NearFarData As Grid
    Friend WithEvents cbo_Vision_1 As ComboBox
    Friend WithEvents cbo_Vision_0 As ComboBox
    Friend WithEvents cbo_Vision_2 As ComboBox
    Friend WithEvents Opt_Lens_0 As RadioButton
    Friend WithEvents Opt_Lens_1 As RadioButton
    Friend WithEvents Opt_Lens_2 As RadioButton
    Friend WithEvents Opt_Distance_1 As RadioButton
    Friend WithEvents Opt_Distance_0 As RadioButton
    Friend WithEvents Opt_Distance_2 As RadioButton
    Friend WithEvents grd_ScrnOther As Grid
    Friend WithEvents cbo_Chart As ComboBox
    Friend WithEvents txt_Chart As TextBox
    Friend WithEvents gb_Cover_Uncover As GroupBox
    Friend WithEvents chk_NoEyeMove As CheckBox
    Friend WithEvents chk_EyeMove As CheckBox
    Friend WithEvents lbl_AutoScrnDev As Label
    Friend WithEvents cbo_AutoScrnDev As ComboBox
    Friend WithEvents lv_SignsSymptoms As ListView
    Friend WithEvents gv_SignsSymptoms As GridView
    Friend WithEvents lv_SignsSymptoms_Hdr As GridViewColumn
    Friend WithEvents gb_CornealLightReflex As GroupBox
    Friend WithEvents chk_Corneal_Centered As CheckBox
    Friend WithEvents chk_Corneal_NotCentered As CheckBox
    Friend WithEvents Tab_Scr_Hearing As TabItem
    Friend WithEvents cbo_dbs As ComboBox
    Friend WithEvents chk_Hearing_Caption_0 As CheckBox
    Friend WithEvents chk_Hearing_1 As CheckBox
    Friend WithEvents chk_Hearing_0 As CheckBox
    Friend WithEvents chk_Hearing_Caption_1 As CheckBox
    Friend WithEvents chk_Hearing_3 As CheckBox
    Friend WithEvents chk_Hearing_2 As CheckBox
    Friend WithEvents chk_Hearing_Caption_2 As CheckBox
    Friend WithEvents chk_Hearing_5 As CheckBox
    Friend WithEvents chk_Hearing_4 As CheckBox
    Friend WithEvents chk_Hearing_Caption_3 As CheckBox
    Friend WithEvents chk_Hearing_7 As CheckBox
    Friend WithEvents chk_Hearing_6 As CheckBox
    Friend WithEvents chk_Hearing_Caption_4 As CheckBox
    Friend WithEvents chk_Hearing_9 As CheckBox
    Friend WithEvents chk_Hearing_8 As CheckBox
    Friend WithEvents Tab_Scr_HtWt As TabItem
    Friend WithEvents lbl_Scrn_HtWtDescr_0 As Label
    Friend WithEvents txt_HtWt_0 As TextBox
    Friend WithEvents txt_HtWt_1 As TextBox
    Friend WithEvents txt_HtWt_2 As TextBox
    Friend WithEvents cmd_Graph As Button
    Friend WithEvents lbl_Scrn_HtWtDescr_1 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_2 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_3 As Label
    Friend WithEvents lbl_Scrn_HtWtDescr_7 As Label
    Friend WithEvents Tab_Scr_Spinal As TabItem
    Friend WithEvents Opt_Spinal_0 As RadioButton
    Friend WithEvents Opt_Spinal_1 As RadioButton
    Friend WithEvents chk_ScrnSpnl_0 As CheckBox
    Friend WithEvents chk_ScrnSpnl_1 As CheckBox
    Friend WithEvents chk_ScrnSpnl_2 As CheckBox
    Friend WithEvents cbo_Scoliometer As ComboBox
    Friend WithEvents lbl_SpinalCat As Label
    Friend WithEvents dg_Spinal As DataGrid
    Friend WithEvents dg_Spinal_Right As DataGridCheckBoxColumn
    Friend WithEvents dg_Spinal_Left As DataGridCheckBoxColumn
    Friend WithEvents Tab_Scr_Acanthosis As TabItem
    Friend WithEvents chk_AN_PriorTreatment As CheckBox
    Friend WithEvents chk_AN_present As CheckBox
    Friend WithEvents lbl_AcanthDegree As Label
    Friend WithEvents cbo_AcanthDegree As ComboBox
    Friend WithEvents txt_BloodPressure_0 As TextBox
    Friend WithEvents txt_BloodPressure_1 As TextBox
    Friend WithEvents txt_BloodPressure_2 As TextBox
    Friend WithEvents txt_BloodPressure_3 As TextBox
    Friend WithEvents txt_HtWt_10 As TextBox
    Friend WithEvents txt_HtWt_11 As TextBox
    Friend WithEvents Tab_Scr_HeadLice As TabItem
    Friend WithEvents lbl_Scrn_HLDescr As Label
    Friend WithEvents lv_ObsrvListHL As ListView
    Friend WithEvents gv_ObsrvListHL As GridView
    Friend WithEvents Tab_Scr_Dental As TabItem
    Friend WithEvents lv_ObsrvListDental As ListView
    Friend WithEvents gv_ObsrvListDental As GridView
    Friend WithEvents Tab_Scr_BP As TabItem
    Friend WithEvents lbl_BP_GndrAge As Label
    Friend WithEvents txt_BloodPress_0 As TextBox
    Friend WithEvents txt_BloodPress_1 As TextBox
    Friend WithEvents lbl_BP_Assess As Label
    Friend WithEvents txt_BP_Pulse As TextBox
    Friend WithEvents txt_HtWt_20 As TextBox
    Friend WithEvents txt_HtWt_21 As TextBox
    Friend WithEvents Tab_Scr_drug As TabItem
    Friend WithEvents txt_DrugTime As TextBox
    Friend WithEvents cbo_DrugReason As ComboBox
    Friend WithEvents cbo_DrugResult As ComboBox
    Friend WithEvents chk_Drug_Notify As CheckBox
    Friend WithEvents txt_ScrnNotes As TextBox
    Friend WithEvents dg_ScrnHist As DataGrid
    Friend WithEvents dg_ScrnHist_Col1 As DataGridTextColumn
    Friend WithEvents dg_ScrnHist_Col2 As DataGridTextColumn
    Friend WithEvents gb_Screen_1 As GroupBox
    Friend WithEvents chk_ScrnRes_Pass As CheckBox
    Friend WithEvents chk_ScrnRes_Fail As CheckBox
    Friend WithEvents gb_Screen_0 As GroupBox
    Friend WithEvents chk_Disposition_0 As CheckBox
    Friend WithEvents chk_Disposition_1 As CheckBox
    Friend WithEvents cbo_Under_Care As ComboBox
    Friend WithEvents chk_Disposition_2 As CheckBox
    Friend WithEvents chk_LiceTreatment As CheckBox
    Friend WithEvents cbo_SpinalCare As ComboBox
    Friend WithEvents tab_SI_Visits As TabItem
    Friend WithEvents opt_Time_0 As RadioButton
    Friend WithEvents opt_Time_7 As RadioButton
    Friend WithEvents opt_Time_1 As RadioButton
    Friend WithEvents opt_Time_2 As RadioButton
    Friend WithEvents opt_Time_3 As RadioButton
    Friend WithEvents opt_Time_4 As RadioButton
    Friend WithEvents opt_Time_5 As RadioButton
    Friend WithEvents opt_Time_6 As RadioButton
    Friend WithEvents opt_Time_8 As RadioButton
    Friend WithEvents txt_VisitDates_0 As TextBox
    Friend WithEvents txt_VisitDates_1 As TextBox
    Friend WithEvents cmd_Visit_Detail As Button
    Friend WithEvents cmd_CreateVisit As Button
    Friend WithEvents cbo_IHPNames As ComboBox
    Friend WithEvents lbl_IHPNames As Label
    Friend WithEvents lbl_VisitTots As Label
    Friend WithEvents lv_Visits As ListView
    Friend WithEvents gv_Visits As GridView
    Friend WithEvents tab_SI_Documents As TabItem
    Friend WithEvents tab_SI_IHPs As TabItem
    Friend WithEvents cmd_IHPChg As Button
    Friend WithEvents cmd_IHPAdd As Button
    Friend WithEvents cbo_ShowIHPs As ComboBox
    Friend WithEvents lv_IHPsList As ListView
    Friend WithEvents gv_IHPsList As GridView
    Friend WithEvents dg_IHPs As DataGrid
    Friend WithEvents dg_cbo_IHPCreatedBy As DataGridComboBoxColumn
    Friend WithEvents gb_CarePlans As GroupBox
    Friend WithEvents cbo_CarePlans As ComboBox
    Friend WithEvents txt_CarePlans As TextBox
    Friend WithEvents txt_IHPNotes As TextBox
    Friend WithEvents opt_IHPNicNoc As RadioButton
    Friend WithEvents cbo_IHP As ComboBox
    Friend WithEvents lbl_NN_UnAvail As Label
    Friend WithEvents opt_EAPFreeForm As RadioButton
    Friend WithEvents cbo_EAP As ComboBox
    Friend WithEvents lbl_IHPName As Label
    Friend WithEvents txt_IHPName As TextBox
    Friend WithEvents chk_IHPMedOrders As CheckBox
    Friend WithEvents cmd_IHPDisplay As Button
    Friend WithEvents rtb_EAP As NA_rtfEditor.NA_rtfEditor.RTFBox
#End Region

    ''' <summary>
    ''' This runs once, when the window's initialization completes and the XAML has already assigned
    ''' the named fields. Every control used below must still exist in the XAML under the same name,
    ''' or this method throws a NullReferenceException before the window is shown.
    ''' MyBase.OnInitialized runs first and raises the Initialized event, so any Initialized
    ''' subscriber runs before these handlers are attached.
    ''' </summary>
    Protected Overrides Sub OnInitialized(e As EventArgs)
        MyBase.OnInitialized(e)

        ' This is attached in code, not by a Handles clause. If the handler also had Handles
        ' lbl_Student.MouseDoubleClick, it would run twice per double-click. None of the handlers
        ' added in this method are ever removed, so they last as long as the window's controls.
        AddHandler lbl_Student.MouseDoubleClick, New MouseButtonEventHandler(AddressOf lbl_Student_MouseDoubleClick)

        ' ButtonBase.ClickEvent is a bubbling routed event, so this handler hears clicks from
        ' every ButtonBase inside the list view. That includes each column's GridViewColumnHeader
        ' as well as any button, check box or toggle in an item template, and the handler has to
        ' tell them apart through e.OriginalSource or e.Source. Because handledEventsToo is not
        ' passed, a click that an inner control has already marked handled never reaches it.
        lv_CustomList_0.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_1.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_2.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_3.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))

        ' These four lists send their clicks to ListViewSort_Click: alerts, medications,
        ' procedures and care plans. The custom, signs and symptoms, observation and visit lists
        ' use Listview_Click instead. A new list view gets this wiring only from a line added to
        ' the matching group here, not from the XAML alone.
        lv_AA2sList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))

        lv_MedsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))
        ' SelectionChanged is also a bubbling routed event, so a ComboBox or ListBox inside a
        ' medication row raises it here too. The handler can only tell those apart from a change
        ' of the list's own selection through e.OriginalSource. This list gets both the shared
        ' click handler above and this selection handler.
        AddHandler lv_MedsList.SelectionChanged, New SelectionChangedEventHandler(AddressOf lv_MedsList_SelectionChanged)

        lv_ProcsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))

        ' The signs and symptoms list, both screening observation lists and the visit list share
        ' Listview_Click with the custom lists on the General tab. Any difference in behaviour
        ' between them has to come from the handler inspecting the sender.
        lv_SignsSymptoms.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_ObsrvListHL.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_ObsrvListDental.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_Visits.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))

        lv_IHPsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))
    End Sub

End Class
