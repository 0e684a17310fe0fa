Imports System.Windows.Controls.Primitives

Imports System.Windows.Markup

Imports System.Net.Mail
Imports System.Xml.XPath
Imports System.ComponentModel.TypeConverter
Imports System.Security.Cryptography


Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class Admin
    Inherits System.Windows.Window


    Private lastLeft As Integer
    Private lastWid As Integer

#Region " Variable Declarations and routines needed for Multiple pages "

    ''' <summary>
    ''' This field and current_Teacher both start as Nothing. Check each one before dereferencing
    ''' it.
    ''' </summary>
    Private Tchrlst_cur As Teachers
    Private current_Teacher As Teacher

    ''' <summary>
    ''' Starts as Nothing, like the other reference fields in this region.
    ''' </summary>
    Private current_Contact As ContLink

    ''' <summary>
    ''' Starts as Nothing, and edocIsOpen starts False, so the two agree when the window is
    ''' constructed.
    ''' </summary>
    Private edoc As ExtDocument
    ''' <summary>
    ''' Starts as Nothing until an Ini_Data instance is assigned.
    ''' </summary>
    Private Imm_Notc As Ini_Data

    ''' <summary>
    ''' Starts as Nothing. Members of clsListParams can only be reached after an instance is
    ''' assigned.
    ''' </summary>
    Private ListParms As clsListParams  'Building List pages

    ''' <summary>
    ''' lclMedsLst, cur_med and lst_DB_Loc all start as Nothing. cur_med being Nothing is the only
    ''' sign in these declarations that no item is current.
    ''' </summary>
    Private lclMedsLst As MedsList    'Administrative Data Maintenance
    Private cur_med As MedItem
    Private lst_DB_Loc As clsOrderedList

    ''' <summary>
    ''' selFlds and rpt_SelFlds start as Nothing until instances are assigned.
    ''' </summary>
    Private selFlds As RptCriteria          'Group Changes

    ''' <summary>
    ''' Both Integers start at 0. If they are used as zero-based indexes, the starting 0 refers to
    ''' the first entry, not to "nothing selected".
    ''' </summary>
    Private cur_Imm As Integer    'Administration - immunizations
    Private cur_Ordr As Integer

    ''' <summary>
    ''' These three Booleans start False when the window is constructed.
    ''' </summary>
    Private isMainNurse As Boolean
    Private edocIsOpen As Boolean
    ''' <summary>
    ''' Declaring an array with no bounds leaves it Nothing, not a zero-length array, so Length,
    ''' UBound or For Each on it throws. ReDim Preserve on the Nothing value is allowed and creates
    ''' a new array.
    ''' </summary>
    Private rptParms_lst() As String


#End Region

    Private useYN2 As Boolean
    Private useYN3 As Boolean
    Private useYN4 As Boolean

    '''<summary>
    '''Admin control.
    '''</summary>
    Friend WithEvents Admin As Global.RenneFen.Admin

    '''<summary>
    '''DisplayInfo control.
    '''</summary>
    Friend WithEvents DisplayInfo As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''cmd_Quit control.
    '''</summary>
    Friend WithEvents cmd_Quit As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Passwords control.
    '''</summary>
    Friend WithEvents cmd_Passwords As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Admin control.
    '''</summary>
    Friend WithEvents cmd_Admin As Global.System.Windows.Controls.Button

    '''<summary>
    '''tab_Admin control.
    '''</summary>
    Friend WithEvents tab_Admin As Global.System.Windows.Controls.TabControl

    '''<summary>
    '''tab_Admin_SchoolInfo control.
    '''</summary>
    Friend WithEvents tab_Admin_SchoolInfo As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cbo_School_No control.
    '''</summary>
    Friend WithEvents cbo_School_No As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_School_0 control.
    '''</summary>
    Friend WithEvents txt_School_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_1 control.
    '''</summary>
    Friend WithEvents txt_School_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_2 control.
    '''</summary>
    Friend WithEvents txt_School_2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_3 control.
    '''</summary>
    Friend WithEvents txt_School_3 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_4 control.
    '''</summary>
    Friend WithEvents txt_School_4 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_5 control.
    '''</summary>
    Friend WithEvents txt_School_5 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_6 control.
    '''</summary>
    Friend WithEvents txt_School_6 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_7 control.
    '''</summary>
    Friend WithEvents txt_School_7 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_School_8 control.
    '''</summary>
    Friend WithEvents txt_School_8 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''gb_NurseData control.
    '''</summary>
    Friend WithEvents gb_NurseData As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''txt_Nurse_0 control.
    '''</summary>
    Friend WithEvents txt_Nurse_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cbo_NurseInits control.
    '''</summary>
    Friend WithEvents cbo_NurseInits As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_Nurse_2 control.
    '''</summary>
    Friend WithEvents txt_Nurse_2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''lv_Schools control.
    '''</summary>
    Friend WithEvents lv_Schools As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_Schools control.
    '''</summary>
    Friend WithEvents gv_Schools As Global.System.Windows.Controls.GridView

    '''<summary>
    '''lv_Grades control.
    '''</summary>
    Friend WithEvents lv_Grades As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_Grades control.
    '''</summary>
    Friend WithEvents gv_Grades As Global.System.Windows.Controls.GridView

    '''<summary>
    '''tab_Admin_Reports control.
    '''</summary>
    Friend WithEvents tab_Admin_Reports As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''grd_Reports control.
    '''</summary>
    Friend WithEvents grd_Reports As Global.System.Windows.Controls.Grid

    '''<summary>
    '''gb_RptType control.
    '''</summary>
    Friend WithEvents gb_RptType As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''grd_rptTypes control.
    '''</summary>
    Friend WithEvents grd_rptTypes As Global.System.Windows.Controls.Grid

    '''<summary>
    '''opt_RptFor_0 control.
    '''</summary>
    Friend WithEvents opt_RptFor_0 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_RptFor_4 control.
    '''</summary>
    Friend WithEvents opt_RptFor_4 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_RptFor_1 control.
    '''</summary>
    Friend WithEvents opt_RptFor_1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_RptFor_2 control.
    '''</summary>
    Friend WithEvents opt_RptFor_2 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_RptFor_5 control.
    '''</summary>
    Friend WithEvents opt_RptFor_5 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_RptFor_3 control.
    '''</summary>
    Friend WithEvents opt_RptFor_3 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''cbo_ScreeningType control.
    '''</summary>
    Friend WithEvents cbo_ScreeningType As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''cbo_FormLtrTypes control.
    '''</summary>
    Friend WithEvents cbo_FormLtrTypes As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''cmd_2RptCriteria control.
    '''</summary>
    Friend WithEvents cmd_2RptCriteria As Global.System.Windows.Controls.Button

    '''<summary>
    '''opt_RptFor_6 control.
    '''</summary>
    Friend WithEvents opt_RptFor_6 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''gb_Reports control.
    '''</summary>
    Friend WithEvents gb_Reports As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''dp_ImmAssess control.
    '''</summary>
    Friend WithEvents dp_ImmAssess As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''txt_ImmAssessFrom control.
    '''</summary>
    Friend WithEvents txt_ImmAssessFrom As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''lbl_ImmAssessTo control.
    '''</summary>
    Friend WithEvents lbl_ImmAssessTo As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_ImmAssessTo control.
    '''</summary>
    Friend WithEvents txt_ImmAssessTo As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''chk_ScrnUseSpecSchl control.
    '''</summary>
    Friend WithEvents chk_ScrnUseSpecSchl As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''lst_Reports control.
    '''</summary>
    Friend WithEvents lst_Reports As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''gb_FormLetter control.
    '''</summary>
    Friend WithEvents gb_FormLetter As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''dp_SaveLtr control.
    '''</summary>
    Friend WithEvents dp_SaveLtr As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''cmd_DelLetter control.
    '''</summary>
    Friend WithEvents cmd_DelLetter As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_SaveLetter control.
    '''</summary>
    Friend WithEvents cmd_SaveLetter As Global.System.Windows.Controls.Button

    '''<summary>
    '''txt_LetterName control.
    '''</summary>
    Friend WithEvents txt_LetterName As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''rtb_Letter control.
    '''</summary>
    Friend WithEvents rtb_Letter As Global.NA_rtfEditor.NA_rtfEditor.RTFBox

    '''<summary>
    '''tab_Admin_Selections control.
    '''</summary>
    Friend WithEvents tab_Admin_Selections As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cmd_Print control.
    '''</summary>
    Friend WithEvents cmd_Print As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Clear control.
    '''</summary>
    Friend WithEvents cmd_Clear As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_CountRecs control.
    '''</summary>
    Friend WithEvents cmd_CountRecs As Global.System.Windows.Controls.Button

    '''<summary>
    '''lbl_CountRecs control.
    '''</summary>
    Friend WithEvents lbl_CountRecs As Global.System.Windows.Controls.Label

    '''<summary>
    '''tab_Sel_Sub control.
    '''</summary>
    Friend WithEvents tab_Sel_Sub As Global.System.Windows.Controls.TabControl

    '''<summary>
    '''tab_Sel_Sub_FldSelect control.
    '''</summary>
    Friend WithEvents tab_Sel_Sub_FldSelect As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''chk_MinimalData control.
    '''</summary>
    Friend WithEvents chk_MinimalData As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''lbl_RptSelStep1 control.
    '''</summary>
    Friend WithEvents lbl_RptSelStep1 As Global.System.Windows.Controls.Label

    '''<summary>
    '''tv_SelFlds control.
    '''</summary>
    Friend WithEvents tv_SelFlds As Global.System.Windows.Controls.TreeView

    '''<summary>
    '''tab_Sel_Sub_SavSelect control.
    '''</summary>
    Friend WithEvents tab_Sel_Sub_SavSelect As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cmd_CritSave control.
    '''</summary>
    Friend WithEvents cmd_CritSave As Global.System.Windows.Controls.Button

    '''<summary>
    '''txt_CriteriaName control.
    '''</summary>
    Friend WithEvents txt_CriteriaName As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cmd_DelSavedCrit control.
    '''</summary>
    Friend WithEvents cmd_DelSavedCrit As Global.System.Windows.Controls.Button

    '''<summary>
    '''lst_SavedCrit control.
    '''</summary>
    Friend WithEvents lst_SavedCrit As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''grd_Selections control.
    '''</summary>
    Friend WithEvents grd_Selections As Global.System.Windows.Controls.Grid

    '''<summary>
    '''dp_FldData control.
    '''</summary>
    Friend WithEvents dp_FldData As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''grd_Criterion control.
    '''</summary>
    Friend WithEvents grd_Criterion As Global.System.Windows.Controls.Grid

    '''<summary>
    '''lbl_RptSelStep2 control.
    '''</summary>
    Friend WithEvents lbl_RptSelStep2 As Global.System.Windows.Controls.Label

    '''<summary>
    '''lbl_FldName control.
    '''</summary>
    Friend WithEvents lbl_FldName As Global.System.Windows.Controls.Label

    '''<summary>
    '''chk_ReportOnSelected control.
    '''</summary>
    Friend WithEvents chk_ReportOnSelected As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''chk_ReverseSel control.
    '''</summary>
    Friend WithEvents chk_ReverseSel As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''cbo_FldOperation control.
    '''</summary>
    Friend WithEvents cbo_FldOperation As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''lbl_RptSelStep3 control.
    '''</summary>
    Friend WithEvents lbl_RptSelStep3 As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_FldText0 control.
    '''</summary>
    Friend WithEvents txt_FldText0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sp_Between control.
    '''</summary>
    Friend WithEvents sp_Between As Global.System.Windows.Controls.StackPanel

    '''<summary>
    '''txt_FldText1 control.
    '''</summary>
    Friend WithEvents txt_FldText1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_FldText2 control.
    '''</summary>
    Friend WithEvents txt_FldText2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sp_YandN control.
    '''</summary>
    Friend WithEvents sp_YandN As Global.System.Windows.Controls.StackPanel

    '''<summary>
    '''opt_FldYes control.
    '''</summary>
    Friend WithEvents opt_FldYes As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_FldNo control.
    '''</summary>
    Friend WithEvents opt_FldNo As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''lv_fldValues control.
    '''</summary>
    Friend WithEvents lv_fldValues As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_fldValues control.
    '''</summary>
    Friend WithEvents gv_fldValues As Global.System.Windows.Controls.GridView

    '''<summary>
    '''gv_fldValues_Hdr control.
    '''</summary>
    Friend WithEvents gv_fldValues_Hdr As Global.System.Windows.Controls.GridViewColumn

    '''<summary>
    '''dp_FldsCriteria control.
    '''</summary>
    Friend WithEvents dp_FldsCriteria As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''dp_SelFld_Buttons control.
    '''</summary>
    Friend WithEvents dp_SelFld_Buttons As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''cmd_FldDown control.
    '''</summary>
    Friend WithEvents cmd_FldDown As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_FldUp control.
    '''</summary>
    Friend WithEvents cmd_FldUp As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_DelSelItem control.
    '''</summary>
    Friend WithEvents cmd_DelSelItem As Global.System.Windows.Controls.Button

    '''<summary>
    '''lv_FldsList control.
    '''</summary>
    Friend WithEvents lv_FldsList As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_FldsList control.
    '''</summary>
    Friend WithEvents gv_FldsList As Global.System.Windows.Controls.GridView

    '''<summary>
    '''tab_Admin_GrpChanges control.
    '''</summary>
    Friend WithEvents tab_Admin_GrpChanges As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''chk_StudList control.
    '''</summary>
    Friend WithEvents chk_StudList As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''cmd_PrintSelected control.
    '''</summary>
    Friend WithEvents cmd_PrintSelected As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_DoIt control.
    '''</summary>
    Friend WithEvents cmd_DoIt As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Retrieve control.
    '''</summary>
    Friend WithEvents cmd_Retrieve As Global.System.Windows.Controls.Button

    '''<summary>
    '''lbl_NumRetrieved control.
    '''</summary>
    Friend WithEvents lbl_NumRetrieved As Global.System.Windows.Controls.Label

    '''<summary>
    '''cmd_Select control.
    '''</summary>
    Friend WithEvents cmd_Select As Global.System.Windows.Controls.Button

    '''<summary>
    '''lbl_NumSelected control.
    '''</summary>
    Friend WithEvents lbl_NumSelected As Global.System.Windows.Controls.Label

    '''<summary>
    '''lst_Students control.
    '''</summary>
    Friend WithEvents lst_Students As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''gb_GrpActions control.
    '''</summary>
    Friend WithEvents gb_GrpActions As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''opt_Acts_0 control.
    '''</summary>
    Friend WithEvents opt_Acts_0 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''cbo_Assign_0 control.
    '''</summary>
    Friend WithEvents cbo_Assign_0 As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''cbo_Assign_Value control.
    '''</summary>
    Friend WithEvents cbo_Assign_Value As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''opt_Acts_1 control.
    '''</summary>
    Friend WithEvents opt_Acts_1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''cbo_Assign_1 control.
    '''</summary>
    Friend WithEvents cbo_Assign_1 As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_Assign_0 control.
    '''</summary>
    Friend WithEvents txt_Assign_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''opt_Acts_2 control.
    '''</summary>
    Friend WithEvents opt_Acts_2 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''cbo_Assign_2 control.
    '''</summary>
    Friend WithEvents cbo_Assign_2 As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_Assign_1 control.
    '''</summary>
    Friend WithEvents txt_Assign_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''opt_Acts_3 control.
    '''</summary>
    Friend WithEvents opt_Acts_3 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''txt_Export2_0 control.
    '''</summary>
    Friend WithEvents txt_Export2_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''Cmd_GrpExport control.
    '''</summary>
    Friend WithEvents Cmd_GrpExport As Global.System.Windows.Controls.Button

    '''<summary>
    '''opt_Acts_4 control.
    '''</summary>
    Friend WithEvents opt_Acts_4 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''txt_Export2_1 control.
    '''</summary>
    Friend WithEvents txt_Export2_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''Cmd_GrpArchive control.
    '''</summary>
    Friend WithEvents Cmd_GrpArchive As Global.System.Windows.Controls.Button

    '''<summary>
    '''tab_Admin_Lists control.
    '''</summary>
    Friend WithEvents tab_Admin_Lists As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''dp_MedsInput control.
    '''</summary>
    Friend WithEvents dp_MedsInput As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''lbl_MedDesc control.
    '''</summary>
    Friend WithEvents lbl_MedDesc As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cbo_MedType control.
    '''</summary>
    Friend WithEvents cbo_MedType As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_MedDesc control.
    '''</summary>
    Friend WithEvents txt_MedDesc As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''gb_Lists control.
    '''</summary>
    Friend WithEvents gb_Lists As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''opt_ListType_0 control.
    '''</summary>
    Friend WithEvents opt_ListType_0 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_ListType_1 control.
    '''</summary>
    Friend WithEvents opt_ListType_1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''lst_Lists control.
    '''</summary>
    Friend WithEvents lst_Lists As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''txt_Edit control.
    '''</summary>
    Friend WithEvents txt_Edit As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cbo_Edit control.
    '''</summary>
    Friend WithEvents cbo_Edit As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''lbl_LocalServer control.
    '''</summary>
    Friend WithEvents lbl_LocalServer As Global.System.Windows.Controls.Label

    '''<summary>
    '''lbl_ListDescrip control.
    '''</summary>
    Friend WithEvents lbl_ListDescrip As Global.System.Windows.Controls.Label

    '''<summary>
    '''cmd_ToClip control.
    '''</summary>
    Friend WithEvents cmd_ToClip As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_ListDelete control.
    '''</summary>
    Friend WithEvents cmd_ListDelete As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_ListSort control.
    '''</summary>
    Friend WithEvents cmd_ListSort As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_ListMoveUp control.
    '''</summary>
    Friend WithEvents cmd_ListMoveUp As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_ListMoveDown control.
    '''</summary>
    Friend WithEvents cmd_ListMoveDown As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_ListSave control.
    '''</summary>
    Friend WithEvents cmd_ListSave As Global.System.Windows.Controls.Button

    '''<summary>
    '''lst_List control.
    '''</summary>
    Friend WithEvents lst_List As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''tab_Admin_Staff control.
    '''</summary>
    Friend WithEvents tab_Admin_Staff As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cmd_StaffDelete control.
    '''</summary>
    Friend WithEvents cmd_StaffDelete As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_StaffArchive control.
    '''</summary>
    Friend WithEvents cmd_StaffArchive As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_StaffAdd control.
    '''</summary>
    Friend WithEvents cmd_StaffAdd As Global.System.Windows.Controls.Button

    '''<summary>
    '''cbo_Teachers control.
    '''</summary>
    Friend WithEvents cbo_Teachers As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''txt_RelName_0 control.
    '''</summary>
    Friend WithEvents txt_RelName_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelName_1 control.
    '''</summary>
    Friend WithEvents txt_RelName_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelName_2 control.
    '''</summary>
    Friend WithEvents txt_RelName_2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_0 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_1 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_2 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_3 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_3 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_4 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_4 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelAddr_5 control.
    '''</summary>
    Friend WithEvents txt_RelAddr_5 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_0 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_1 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_1 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_5 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_5 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_2 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_2 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_3 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_3 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_RelPhone_4 control.
    '''</summary>
    Friend WithEvents txt_RelPhone_4 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cbo_Grade_0 control.
    '''</summary>
    Friend WithEvents cbo_Grade_0 As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''cbo_Grade_1 control.
    '''</summary>
    Friend WithEvents cbo_Grade_1 As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''lbl_Bldg control.
    '''</summary>
    Friend WithEvents lbl_Bldg As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_Bldg control.
    '''</summary>
    Friend WithEvents txt_Bldg As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_Notes control.
    '''</summary>
    Friend WithEvents txt_Notes As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''tab_Admin_Immunz control.
    '''</summary>
    Friend WithEvents tab_Admin_Immunz As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cmd_ChgImms control.
    '''</summary>
    Friend WithEvents cmd_ChgImms As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_MoveUp control.
    '''</summary>
    Friend WithEvents cmd_MoveUp As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_MoveDown control.
    '''</summary>
    Friend WithEvents cmd_MoveDown As Global.System.Windows.Controls.Button

    '''<summary>
    '''lbl_ImmsReqd control.
    '''</summary>
    Friend WithEvents lbl_ImmsReqd As Global.System.Windows.Controls.Label

    '''<summary>
    '''lbl_ImmsNoEdit control.
    '''</summary>
    Friend WithEvents lbl_ImmsNoEdit As Global.System.Windows.Controls.Label

    '''<summary>
    '''dg_ImmReqs control.
    '''</summary>
    Friend WithEvents dg_ImmReqs As Global.System.Windows.Controls.DataGrid

    '''<summary>
    '''tab_Admin_SystemMaint control.
    '''</summary>
    Friend WithEvents tab_Admin_SystemMaint As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''cmd_goto_ImportData control.
    '''</summary>
    Friend WithEvents cmd_goto_ImportData As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_goto_Config control.
    '''</summary>
    Friend WithEvents cmd_goto_Config As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_goto_ServerSetup control.
    '''</summary>
    Friend WithEvents cmd_goto_ServerSetup As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_goto_EndOfYear control.
    '''</summary>
    Friend WithEvents cmd_goto_EndOfYear As Global.System.Windows.Controls.Button

    '''<summary>
    '''gb_DBMaint control.
    '''</summary>
    Friend WithEvents gb_DBMaint As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''opt_Databases_0 control.
    '''</summary>
    Friend WithEvents opt_Databases_0 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_Databases_1 control.
    '''</summary>
    Friend WithEvents opt_Databases_1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_Databases_2 control.
    '''</summary>
    Friend WithEvents opt_Databases_2 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_Databases_3 control.
    '''</summary>
    Friend WithEvents opt_Databases_3 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_Databases_4 control.
    '''</summary>
    Friend WithEvents opt_Databases_4 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''lbl_DB_Loc control.
    '''</summary>
    Friend WithEvents lbl_DB_Loc As Global.System.Windows.Controls.Label

    '''<summary>
    '''cbo_DB_Loc control.
    '''</summary>
    Friend WithEvents cbo_DB_Loc As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''cmd_Brws control.
    '''</summary>
    Friend WithEvents cmd_Brws As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_OpenDB control.
    '''</summary>
    Friend WithEvents cmd_OpenDB As Global.System.Windows.Controls.Button

    '''<summary>
    '''gb_ImpExp control.
    '''</summary>
    Friend WithEvents gb_ImpExp As Global.System.Windows.Controls.GroupBox

    '''<summary>
    '''grd_ImpExp control.
    '''</summary>
    Friend WithEvents grd_ImpExp As Global.System.Windows.Controls.Grid

    '''<summary>
    '''opt_StudMove_0 control.
    '''</summary>
    Friend WithEvents opt_StudMove_0 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_StudMove_1 control.
    '''</summary>
    Friend WithEvents opt_StudMove_1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''opt_StudMove_2 control.
    '''</summary>
    Friend WithEvents opt_StudMove_2 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''cbo_MoveGrade control.
    '''</summary>
    Friend WithEvents cbo_MoveGrade As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''chk_ExportSave control.
    '''</summary>
    Friend WithEvents chk_ExportSave As Global.System.Windows.Controls.CheckBox

    '''<summary>
    '''txt_StudMove control.
    '''</summary>
    Friend WithEvents txt_StudMove As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''cmd_StudMove_0 control.
    '''</summary>
    Friend WithEvents cmd_StudMove_0 As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_StudMove_1 control.
    '''</summary>
    Friend WithEvents cmd_StudMove_1 As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_DBUpdate control.
    '''</summary>
    Friend WithEvents cmd_DBUpdate As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Browse0 control.
    '''</summary>
    Friend WithEvents cmd_Browse0 As Global.System.Windows.Controls.Button

    '''<summary>
    '''txt_SourceFile_0 control.
    '''</summary>
    Friend WithEvents txt_SourceFile_0 As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''tab_Admin_Colors control.
    '''</summary>
    Friend WithEvents tab_Admin_Colors As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''dp_CS_Left control.
    '''</summary>
    Friend WithEvents dp_CS_Left As Global.System.Windows.Controls.DockPanel

    '''<summary>
    '''cmd_Clr_SaveAs control.
    '''</summary>
    Friend WithEvents cmd_Clr_SaveAs As Global.System.Windows.Controls.Button

    '''<summary>
    '''cmd_Clr_Delete control.
    '''</summary>
    Friend WithEvents cmd_Clr_Delete As Global.System.Windows.Controls.Button

    '''<summary>
    '''lbl_ClrSchemeName control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeName As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_ClrSchemeName control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeName As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sp_InpAreas control.
    '''</summary>
    Friend WithEvents sp_InpAreas As Global.System.Windows.Controls.StackPanel

    '''<summary>
    '''txt_ClrSchemeInput control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeInput As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_ClrSchemeAcceptable control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeAcceptable As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_ClrSchemeWarning control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeWarning As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''txt_ClrSchemeError control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeError As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''lbl_ClrSchemeChoice control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeChoice As Global.System.Windows.Controls.Label

    '''<summary>
    '''lv_CS_List control.
    '''</summary>
    Friend WithEvents lv_CS_List As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_CS_List control.
    '''</summary>
    Friend WithEvents gv_CS_List As Global.System.Windows.Controls.GridView

    '''<summary>
    '''tab_CS_ColorsSub control.
    '''</summary>
    Friend WithEvents tab_CS_ColorsSub As Global.System.Windows.Controls.TabControl

    '''<summary>
    '''tab_Admin_Colors_Fonts control.
    '''</summary>
    Friend WithEvents tab_Admin_Colors_Fonts As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''lbl_CS_Fontsize control.
    '''</summary>
    Friend WithEvents lbl_CS_Fontsize As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_CS_Fontsize control.
    '''</summary>
    Friend WithEvents txt_CS_Fontsize As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''lv_CS_Fonts control.
    '''</summary>
    Friend WithEvents lv_CS_Fonts As Global.System.Windows.Controls.ListView

    '''<summary>
    '''gv_CS_Fonts control.
    '''</summary>
    Friend WithEvents gv_CS_Fonts As Global.System.Windows.Controls.GridView

    '''<summary>
    '''tab_Admin_Colors2 control.
    '''</summary>
    Friend WithEvents tab_Admin_Colors2 As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''lbl_CS_Elements control.
    '''</summary>
    Friend WithEvents lbl_CS_Elements As Global.System.Windows.Controls.Label

    '''<summary>
    '''lst_CS_Elements control.
    '''</summary>
    Friend WithEvents lst_CS_Elements As Global.System.Windows.Controls.ListBox

    '''<summary>
    '''sp_ClrSliders control.
    '''</summary>
    Friend WithEvents sp_ClrSliders As Global.System.Windows.Controls.StackPanel

    '''<summary>
    '''lbl_ClrSchemeRedPart control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeRedPart As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_ClrSchemeRedPart control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeRedPart As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sldr_ClrSchemeRedPart control.
    '''</summary>
    Friend WithEvents sldr_ClrSchemeRedPart As Global.System.Windows.Controls.Slider

    '''<summary>
    '''lbl_ClrSchemeGreenPart control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeGreenPart As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_ClrSchemeGreenPart control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeGreenPart As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sldr_ClrSchemeGreenPart control.
    '''</summary>
    Friend WithEvents sldr_ClrSchemeGreenPart As Global.System.Windows.Controls.Slider

    '''<summary>
    '''lbl_ClrSchemeBluePart control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeBluePart As Global.System.Windows.Controls.Label

    '''<summary>
    '''txt_ClrSchemeBluePart control.
    '''</summary>
    Friend WithEvents txt_ClrSchemeBluePart As Global.System.Windows.Controls.TextBox

    '''<summary>
    '''sldr_ClrSchemeBluePart control.
    '''</summary>
    Friend WithEvents sldr_ClrSchemeBluePart As Global.System.Windows.Controls.Slider

    '''<summary>
    '''lbl_ClrSchemeNamedColors control.
    '''</summary>
    Friend WithEvents lbl_ClrSchemeNamedColors As Global.System.Windows.Controls.Label

    '''<summary>
    '''cbo_NamedColors control.
    '''</summary>
    Friend WithEvents cbo_NamedColors As Global.System.Windows.Controls.ComboBox

    '''<summary>
    '''bdr_CS_Color control.
    '''</summary>
    Friend WithEvents bdr_CS_Color As Global.System.Windows.Controls.Border

End Class
