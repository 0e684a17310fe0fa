Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.5.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("360")>  _
        Public Property CP_Width() As Integer
            Get
                Return CType(Me("CP_Width"),Integer)
            End Get
            Set
                Me("CP_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property CP_Height() As Integer
            Get
                Return CType(Me("CP_Height"),Integer)
            End Get
            Set
                Me("CP_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property CP_Top() As Integer
            Get
                Return CType(Me("CP_Top"),Integer)
            End Get
            Set
                Me("CP_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property CP_Left() As Integer
            Get
                Return CType(Me("CP_Left"),Integer)
            End Get
            Set
                Me("CP_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property NA_GainAccess_Width() As Integer
            Get
                Return CType(Me("NA_GainAccess_Width"),Integer)
            End Get
            Set
                Me("NA_GainAccess_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property NA_GainAccess_Height() As Integer
            Get
                Return CType(Me("NA_GainAccess_Height"),Integer)
            End Get
            Set
                Me("NA_GainAccess_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property NA_GainAccess_Top() As Integer
            Get
                Return CType(Me("NA_GainAccess_Top"),Integer)
            End Get
            Set
                Me("NA_GainAccess_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property NA_GainAccess_Left() As Integer
            Get
                Return CType(Me("NA_GainAccess_Left"),Integer)
            End Get
            Set
                Me("NA_GainAccess_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("360")>  _
        Public Property StudentInfo_Width() As Integer
            Get
                Return CType(Me("StudentInfo_Width"),Integer)
            End Get
            Set
                Me("StudentInfo_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property StudentInfo_Height() As Integer
            Get
                Return CType(Me("StudentInfo_Height"),Integer)
            End Get
            Set
                Me("StudentInfo_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StudentInfo_Top() As Integer
            Get
                Return CType(Me("StudentInfo_Top"),Integer)
            End Get
            Set
                Me("StudentInfo_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property StudentInfo_Left() As Integer
            Get
                Return CType(Me("StudentInfo_Left"),Integer)
            End Get
            Set
                Me("StudentInfo_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property Visits_Width() As Integer
            Get
                Return CType(Me("Visits_Width"),Integer)
            End Get
            Set
                Me("Visits_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property Visits_Height() As Integer
            Get
                Return CType(Me("Visits_Height"),Integer)
            End Get
            Set
                Me("Visits_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Visits_Top() As Integer
            Get
                Return CType(Me("Visits_Top"),Integer)
            End Get
            Set
                Me("Visits_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Visits_Left() As Integer
            Get
                Return CType(Me("Visits_Left"),Integer)
            End Get
            Set
                Me("Visits_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property VisitDtl_Width() As Integer
            Get
                Return CType(Me("VisitDtl_Width"),Integer)
            End Get
            Set
                Me("VisitDtl_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property VisitDtl_Height() As Integer
            Get
                Return CType(Me("VisitDtl_Height"),Integer)
            End Get
            Set
                Me("VisitDtl_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property VisitDtl_Top() As Integer
            Get
                Return CType(Me("VisitDtl_Top"),Integer)
            End Get
            Set
                Me("VisitDtl_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property VisitDtl_Left() As Integer
            Get
                Return CType(Me("VisitDtl_Left"),Integer)
            End Get
            Set
                Me("VisitDtl_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property DaysMedsProcs_Width() As Integer
            Get
                Return CType(Me("DaysMedsProcs_Width"),Integer)
            End Get
            Set
                Me("DaysMedsProcs_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property DaysMedsProcs_Height() As Integer
            Get
                Return CType(Me("DaysMedsProcs_Height"),Integer)
            End Get
            Set
                Me("DaysMedsProcs_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property DaysMedsProcs_Top() As Integer
            Get
                Return CType(Me("DaysMedsProcs_Top"),Integer)
            End Get
            Set
                Me("DaysMedsProcs_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property DaysMedsProcs_Left() As Integer
            Get
                Return CType(Me("DaysMedsProcs_Left"),Integer)
            End Get
            Set
                Me("DaysMedsProcs_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property Admin_Width() As Integer
            Get
                Return CType(Me("Admin_Width"),Integer)
            End Get
            Set
                Me("Admin_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Admin_Height() As Integer
            Get
                Return CType(Me("Admin_Height"),Integer)
            End Get
            Set
                Me("Admin_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Admin_Top() As Integer
            Get
                Return CType(Me("Admin_Top"),Integer)
            End Get
            Set
                Me("Admin_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Admin_Left() As Integer
            Get
                Return CType(Me("Admin_Left"),Integer)
            End Get
            Set
                Me("Admin_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_DataFlds() As String
            Get
                Return CType(Me("Admin_lv_DataFlds"),String)
            End Get
            Set
                Me("Admin_lv_DataFlds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_FldsList() As String
            Get
                Return CType(Me("Admin_lv_FldsList"),String)
            End Get
            Set
                Me("Admin_lv_FldsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_Grades() As String
            Get
                Return CType(Me("Admin_lv_Grades"),String)
            End Get
            Set
                Me("Admin_lv_Grades") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_ImmsList() As String
            Get
                Return CType(Me("Admin_lv_ImmsList"),String)
            End Get
            Set
                Me("Admin_lv_ImmsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_NICNOC_0() As String
            Get
                Return CType(Me("Admin_lv_NICNOC_0"),String)
            End Get
            Set
                Me("Admin_lv_NICNOC_0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_NICNOC_1() As String
            Get
                Return CType(Me("Admin_lv_NICNOC_1"),String)
            End Get
            Set
                Me("Admin_lv_NICNOC_1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property nncloc_lv_ToDo() As String
            Get
                Return CType(Me("nncloc_lv_ToDo"),String)
            End Get
            Set
                Me("nncloc_lv_ToDo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_CustomList_0() As String
            Get
                Return CType(Me("StudentInfo_lv_CustomList_0"),String)
            End Get
            Set
                Me("StudentInfo_lv_CustomList_0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_CustomList_1() As String
            Get
                Return CType(Me("StudentInfo_lv_CustomList_1"),String)
            End Get
            Set
                Me("StudentInfo_lv_CustomList_1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_CustomList_2() As String
            Get
                Return CType(Me("StudentInfo_lv_CustomList_2"),String)
            End Get
            Set
                Me("StudentInfo_lv_CustomList_2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_Documents() As String
            Get
                Return CType(Me("StudentInfo_lv_Documents"),String)
            End Get
            Set
                Me("StudentInfo_lv_Documents") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_IHPsList() As String
            Get
                Return CType(Me("StudentInfo_lv_IHPsList"),String)
            End Get
            Set
                Me("StudentInfo_lv_IHPsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_Imms() As String
            Get
                Return CType(Me("StudentInfo_lv_Imms"),String)
            End Get
            Set
                Me("StudentInfo_lv_Imms") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_MedsList() As String
            Get
                Return CType(Me("StudentInfo_lv_MedsList"),String)
            End Get
            Set
                Me("StudentInfo_lv_MedsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_ProcsList() As String
            Get
                Return CType(Me("StudentInfo_lv_ProcsList"),String)
            End Get
            Set
                Me("StudentInfo_lv_ProcsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_ScrnHist() As String
            Get
                Return CType(Me("StudentInfo_lv_ScrnHist"),String)
            End Get
            Set
                Me("StudentInfo_lv_ScrnHist") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_Visits() As String
            Get
                Return CType(Me("StudentInfo_lv_Visits"),String)
            End Get
            Set
                Me("StudentInfo_lv_Visits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Checked() As String
            Get
                Return CType(Me("VisitDtl_lv_Checked"),String)
            End Get
            Set
                Me("VisitDtl_lv_Checked") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Complaints_0() As String
            Get
                Return CType(Me("VisitDtl_lv_Complaints_0"),String)
            End Get
            Set
                Me("VisitDtl_lv_Complaints_0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Complaints_1() As String
            Get
                Return CType(Me("VisitDtl_lv_Complaints_1"),String)
            End Get
            Set
                Me("VisitDtl_lv_Complaints_1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_IHPsList() As String
            Get
                Return CType(Me("VisitDtl_lv_IHPsList"),String)
            End Get
            Set
                Me("VisitDtl_lv_IHPsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Interventions() As String
            Get
                Return CType(Me("VisitDtl_lv_Interventions"),String)
            End Get
            Set
                Me("VisitDtl_lv_Interventions") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Medication() As String
            Get
                Return CType(Me("VisitDtl_lv_Medication"),String)
            End Get
            Set
                Me("VisitDtl_lv_Medication") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_PrivRecs() As String
            Get
                Return CType(Me("VisitDtl_lv_PrivRecs"),String)
            End Get
            Set
                Me("VisitDtl_lv_PrivRecs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Procedure() As String
            Get
                Return CType(Me("VisitDtl_lv_Procedure"),String)
            End Get
            Set
                Me("VisitDtl_lv_Procedure") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Visits_lv_Visits_0() As String
            Get
                Return CType(Me("Visits_lv_Visits_0"),String)
            End Get
            Set
                Me("Visits_lv_Visits_0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Visits_lv_Visits_1() As String
            Get
                Return CType(Me("Visits_lv_Visits_1"),String)
            End Get
            Set
                Me("Visits_lv_Visits_1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Scrns() As String
            Get
                Return CType(Me("sbSI_Scrns"),String)
            End Get
            Set
                Me("sbSI_Scrns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Visit() As String
            Get
                Return CType(Me("sbSI_Visit"),String)
            End Get
            Set
                Me("sbSI_Visit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Meds() As String
            Get
                Return CType(Me("sbSI_Meds"),String)
            End Get
            Set
                Me("sbSI_Meds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Procs() As String
            Get
                Return CType(Me("sbSI_Procs"),String)
            End Get
            Set
                Me("sbSI_Procs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_IHPs() As String
            Get
                Return CType(Me("sbSI_IHPs"),String)
            End Get
            Set
                Me("sbSI_IHPs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Gen() As String
            Get
                Return CType(Me("sbSI_Gen"),String)
            End Get
            Set
                Me("sbSI_Gen") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Imms() As String
            Get
                Return CType(Me("sbSI_Imms"),String)
            End Get
            Set
                Me("sbSI_Imms") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_AAI() As String
            Get
                Return CType(Me("sbSI_AAI"),String)
            End Get
            Set
                Me("sbSI_AAI") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sbSI_Docs() As String
            Get
                Return CType(Me("sbSI_Docs"),String)
            End Get
            Set
                Me("sbSI_Docs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_ObsrvListHL() As String
            Get
                Return CType(Me("StudentInfo_lv_ObsrvListHL"),String)
            End Get
            Set
                Me("StudentInfo_lv_ObsrvListHL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_ObsrvListDental() As String
            Get
                Return CType(Me("StudentInfo_lv_ObsrvListDental"),String)
            End Get
            Set
                Me("StudentInfo_lv_ObsrvListDental") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Type_0() As String
            Get
                Return CType(Me("VisitDtl_lv_Type_0"),String)
            End Get
            Set
                Me("VisitDtl_lv_Type_0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Type_1() As String
            Get
                Return CType(Me("VisitDtl_lv_Type_1"),String)
            End Get
            Set
                Me("VisitDtl_lv_Type_1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Type_2() As String
            Get
                Return CType(Me("VisitDtl_lv_Type_2"),String)
            End Get
            Set
                Me("VisitDtl_lv_Type_2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Type_3() As String
            Get
                Return CType(Me("VisitDtl_lv_Type_3"),String)
            End Get
            Set
                Me("VisitDtl_lv_Type_3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_Type_4() As String
            Get
                Return CType(Me("VisitDtl_lv_Type_4"),String)
            End Get
            Set
                Me("VisitDtl_lv_Type_4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NA_GainAccess_lv_SchoolList() As String
            Get
                Return CType(Me("NA_GainAccess_lv_SchoolList"),String)
            End Get
            Set
                Me("NA_GainAccess_lv_SchoolList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_SelFlds() As String
            Get
                Return CType(Me("Admin_lv_SelFlds"),String)
            End Get
            Set
                Me("Admin_lv_SelFlds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_CS_List() As String
            Get
                Return CType(Me("Admin_lv_CS_List"),String)
            End Get
            Set
                Me("Admin_lv_CS_List") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_lv_CS_Fonts() As String
            Get
                Return CType(Me("Admin_lv_CS_Fonts"),String)
            End Get
            Set
                Me("Admin_lv_CS_Fonts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_IHPs() As String
            Get
                Return CType(Me("StudentInfo_dg_IHPs"),String)
            End Get
            Set
                Me("StudentInfo_dg_IHPs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_Imms() As String
            Get
                Return CType(Me("StudentInfo_dg_Imms"),String)
            End Get
            Set
                Me("StudentInfo_dg_Imms") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_MedDose() As String
            Get
                Return CType(Me("StudentInfo_dg_MedDose"),String)
            End Get
            Set
                Me("StudentInfo_dg_MedDose") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_MedTrack() As String
            Get
                Return CType(Me("StudentInfo_dg_MedTrack"),String)
            End Get
            Set
                Me("StudentInfo_dg_MedTrack") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_Procs() As String
            Get
                Return CType(Me("StudentInfo_dg_Procs"),String)
            End Get
            Set
                Me("StudentInfo_dg_Procs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_ScrnHist() As String
            Get
                Return CType(Me("StudentInfo_dg_ScrnHist"),String)
            End Get
            Set
                Me("StudentInfo_dg_ScrnHist") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_Spinal() As String
            Get
                Return CType(Me("StudentInfo_dg_Spinal"),String)
            End Get
            Set
                Me("StudentInfo_dg_Spinal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Admin_dg_ImmReqs() As String
            Get
                Return CType(Me("Admin_dg_ImmReqs"),String)
            End Get
            Set
                Me("Admin_dg_ImmReqs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_CustomList_3() As String
            Get
                Return CType(Me("StudentInfo_lv_CustomList_3"),String)
            End Get
            Set
                Me("StudentInfo_lv_CustomList_3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_lv_CustomList_4() As String
            Get
                Return CType(Me("StudentInfo_lv_CustomList_4"),String)
            End Get
            Set
                Me("StudentInfo_lv_CustomList_4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VisitDtl_lv_VisitRes() As String
            Get
                Return CType(Me("VisitDtl_lv_VisitRes"),String)
            End Get
            Set
                Me("VisitDtl_lv_VisitRes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property NicNocProg_Width() As Integer
            Get
                Return CType(Me("NicNocProg_Width"),Integer)
            End Get
            Set
                Me("NicNocProg_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property NicNocProg_Height() As Integer
            Get
                Return CType(Me("NicNocProg_Height"),Integer)
            End Get
            Set
                Me("NicNocProg_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property NicNocProg_Top() As Integer
            Get
                Return CType(Me("NicNocProg_Top"),Integer)
            End Get
            Set
                Me("NicNocProg_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property NicNocProg_Left() As Integer
            Get
                Return CType(Me("NicNocProg_Left"),Integer)
            End Get
            Set
                Me("NicNocProg_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowPRNs() As Boolean
            Get
                Return CType(Me("ShowPRNs"),Boolean)
            End Get
            Set
                Me("ShowPRNs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("320")>  _
        Public Property MedEntry_Width() As Integer
            Get
                Return CType(Me("MedEntry_Width"),Integer)
            End Get
            Set
                Me("MedEntry_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property MedEntry_Height() As Integer
            Get
                Return CType(Me("MedEntry_Height"),Integer)
            End Get
            Set
                Me("MedEntry_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property MedEntry_Top() As Integer
            Get
                Return CType(Me("MedEntry_Top"),Integer)
            End Get
            Set
                Me("MedEntry_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property MedEntry_Left() As Integer
            Get
                Return CType(Me("MedEntry_Left"),Integer)
            End Get
            Set
                Me("MedEntry_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property AdminCP_Width() As Integer
            Get
                Return CType(Me("AdminCP_Width"),Integer)
            End Get
            Set
                Me("AdminCP_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property AdminCP_Height() As Integer
            Get
                Return CType(Me("AdminCP_Height"),Integer)
            End Get
            Set
                Me("AdminCP_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property AdminCP_Top() As Integer
            Get
                Return CType(Me("AdminCP_Top"),Integer)
            End Get
            Set
                Me("AdminCP_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property AdminCP_Left() As Integer
            Get
                Return CType(Me("AdminCP_Left"),Integer)
            End Get
            Set
                Me("AdminCP_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("575")>  _
        Public Property GrpScreen_Width() As Integer
            Get
                Return CType(Me("GrpScreen_Width"),Integer)
            End Get
            Set
                Me("GrpScreen_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("330")>  _
        Public Property GrpScreen_Height() As Integer
            Get
                Return CType(Me("GrpScreen_Height"),Integer)
            End Get
            Set
                Me("GrpScreen_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property GrpScreen_Top() As Integer
            Get
                Return CType(Me("GrpScreen_Top"),Integer)
            End Get
            Set
                Me("GrpScreen_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property GrpScreen_Left() As Integer
            Get
                Return CType(Me("GrpScreen_Left"),Integer)
            End Get
            Set
                Me("GrpScreen_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property ImmNotc_Width() As Integer
            Get
                Return CType(Me("ImmNotc_Width"),Integer)
            End Get
            Set
                Me("ImmNotc_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property ImmNotc_Height() As Integer
            Get
                Return CType(Me("ImmNotc_Height"),Integer)
            End Get
            Set
                Me("ImmNotc_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ImmNotc_Top() As Integer
            Get
                Return CType(Me("ImmNotc_Top"),Integer)
            End Get
            Set
                Me("ImmNotc_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ImmNotc_Left() As Integer
            Get
                Return CType(Me("ImmNotc_Left"),Integer)
            End Get
            Set
                Me("ImmNotc_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property ToDo_Clock_Width() As Integer
            Get
                Return CType(Me("ToDo_Clock_Width"),Integer)
            End Get
            Set
                Me("ToDo_Clock_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property ToDo_Clock_Height() As Integer
            Get
                Return CType(Me("ToDo_Clock_Height"),Integer)
            End Get
            Set
                Me("ToDo_Clock_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ToDo_Clock_Top() As Integer
            Get
                Return CType(Me("ToDo_Clock_Top"),Integer)
            End Get
            Set
                Me("ToDo_Clock_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ToDo_Clock_Left() As Integer
            Get
                Return CType(Me("ToDo_Clock_Left"),Integer)
            End Get
            Set
                Me("ToDo_Clock_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ToDo_Clock_ClockOnly() As Boolean
            Get
                Return CType(Me("ToDo_Clock_ClockOnly"),Boolean)
            End Get
            Set
                Me("ToDo_Clock_ClockOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ToDo_Clock_lv_Meds() As String
            Get
                Return CType(Me("ToDo_Clock_lv_Meds"),String)
            End Get
            Set
                Me("ToDo_Clock_lv_Meds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ToDo_Clock_lv_Visits() As String
            Get
                Return CType(Me("ToDo_Clock_lv_Visits"),String)
            End Get
            Set
                Me("ToDo_Clock_lv_Visits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ToDo_Clock_lv_Screenings() As String
            Get
                Return CType(Me("ToDo_Clock_lv_Screenings"),String)
            End Get
            Set
                Me("ToDo_Clock_lv_Screenings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ToDo_Clock_LastTab() As String
            Get
                Return CType(Me("ToDo_Clock_LastTab"),String)
            End Get
            Set
                Me("ToDo_Clock_LastTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("450")>  _
        Public Property Loc8Cntx_Width() As Integer
            Get
                Return CType(Me("Loc8Cntx_Width"),Integer)
            End Get
            Set
                Me("Loc8Cntx_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Loc8Cntx_Height() As Integer
            Get
                Return CType(Me("Loc8Cntx_Height"),Integer)
            End Get
            Set
                Me("Loc8Cntx_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Loc8Cntx_Top() As Integer
            Get
                Return CType(Me("Loc8Cntx_Top"),Integer)
            End Get
            Set
                Me("Loc8Cntx_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Loc8Cntx_Left() As Integer
            Get
                Return CType(Me("Loc8Cntx_Left"),Integer)
            End Get
            Set
                Me("Loc8Cntx_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Loc8Cntx_lv_Matching() As String
            Get
                Return CType(Me("Loc8Cntx_lv_Matching"),String)
            End Get
            Set
                Me("Loc8Cntx_lv_Matching") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Loc8Cntx_lv_Related() As String
            Get
                Return CType(Me("Loc8Cntx_lv_Related"),String)
            End Get
            Set
                Me("Loc8Cntx_lv_Related") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("YYNYN")>  _
        Public Property NicNocProg_ShowLvl() As String
            Get
                Return CType(Me("NicNocProg_ShowLvl"),String)
            End Get
            Set
                Me("NicNocProg_ShowLvl") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NicNocProg_ShowCodes() As Boolean
            Get
                Return CType(Me("NicNocProg_ShowCodes"),Boolean)
            End Get
            Set
                Me("NicNocProg_ShowCodes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("525")>  _
        Public Property PgmAccess_Width() As Integer
            Get
                Return CType(Me("PgmAccess_Width"),Integer)
            End Get
            Set
                Me("PgmAccess_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property PgmAccess_Height() As Integer
            Get
                Return CType(Me("PgmAccess_Height"),Integer)
            End Get
            Set
                Me("PgmAccess_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property PgmAccess_Top() As Integer
            Get
                Return CType(Me("PgmAccess_Top"),Integer)
            End Get
            Set
                Me("PgmAccess_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property PgmAccess_Left() As Integer
            Get
                Return CType(Me("PgmAccess_Left"),Integer)
            End Get
            Set
                Me("PgmAccess_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property Loc8Pict_Width() As Integer
            Get
                Return CType(Me("Loc8Pict_Width"),Integer)
            End Get
            Set
                Me("Loc8Pict_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Loc8Pict_Height() As Integer
            Get
                Return CType(Me("Loc8Pict_Height"),Integer)
            End Get
            Set
                Me("Loc8Pict_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Loc8Pict_Top() As Integer
            Get
                Return CType(Me("Loc8Pict_Top"),Integer)
            End Get
            Set
                Me("Loc8Pict_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property Loc8Pict_Left() As Integer
            Get
                Return CType(Me("Loc8Pict_Left"),Integer)
            End Get
            Set
                Me("Loc8Pict_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StudentInfo_chk_Exempts() As Boolean
            Get
                Return CType(Me("StudentInfo_chk_Exempts"),Boolean)
            End Get
            Set
                Me("StudentInfo_chk_Exempts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property EndOfYear_Width() As Integer
            Get
                Return CType(Me("EndOfYear_Width"),Integer)
            End Get
            Set
                Me("EndOfYear_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property EndOfYear_Height() As Integer
            Get
                Return CType(Me("EndOfYear_Height"),Integer)
            End Get
            Set
                Me("EndOfYear_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property EndOfYear_Top() As Integer
            Get
                Return CType(Me("EndOfYear_Top"),Integer)
            End Get
            Set
                Me("EndOfYear_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property EndOfYear_Left() As Integer
            Get
                Return CType(Me("EndOfYear_Left"),Integer)
            End Get
            Set
                Me("EndOfYear_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DaysMedsProcs_dg_MedProcs() As String
            Get
                Return CType(Me("DaysMedsProcs_dg_MedProcs"),String)
            End Get
            Set
                Me("DaysMedsProcs_dg_MedProcs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property ToDo_Edit_Width() As Integer
            Get
                Return CType(Me("ToDo_Edit_Width"),Integer)
            End Get
            Set
                Me("ToDo_Edit_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property ToDo_Edit_Height() As Integer
            Get
                Return CType(Me("ToDo_Edit_Height"),Integer)
            End Get
            Set
                Me("ToDo_Edit_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ToDo_Edit_Top() As Integer
            Get
                Return CType(Me("ToDo_Edit_Top"),Integer)
            End Get
            Set
                Me("ToDo_Edit_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ToDo_Edit_Left() As Integer
            Get
                Return CType(Me("ToDo_Edit_Left"),Integer)
            End Get
            Set
                Me("ToDo_Edit_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=dbserver.example;Initial Catalog=DemoAz;User ID=YOUR_USER_ID;Password=YOUR_PASSWORD")>  _
        Public ReadOnly Property DemoAzConnectionString() As String
            Get
                Return CType(Me("DemoAzConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("730")>  _
        Public Property ImpairAssess_Width() As Integer
            Get
                Return CType(Me("ImpairAssess_Width"),Integer)
            End Get
            Set
                Me("ImpairAssess_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("730")>  _
        Public Property ImpairAssess_Height() As Integer
            Get
                Return CType(Me("ImpairAssess_Height"),Integer)
            End Get
            Set
                Me("ImpairAssess_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property ImpairAssess_Top() As Integer
            Get
                Return CType(Me("ImpairAssess_Top"),Integer)
            End Get
            Set
                Me("ImpairAssess_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property ImpairAssess_Left() As Integer
            Get
                Return CType(Me("ImpairAssess_Left"),Integer)
            End Get
            Set
                Me("ImpairAssess_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_AA2_Descrip() As String
            Get
                Return CType(Me("StudentInfo_dg_AA2_Descrip"),String)
            End Get
            Set
                Me("StudentInfo_dg_AA2_Descrip") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StudentInfo_dg_AA2s() As String
            Get
                Return CType(Me("StudentInfo_dg_AA2s"),String)
            End Get
            Set
                Me("StudentInfo_dg_AA2s") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowAllAlerts() As Boolean
            Get
                Return CType(Me("ShowAllAlerts"),Boolean)
            End Get
            Set
                Me("ShowAllAlerts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property SlidingScale_Width() As Integer
            Get
                Return CType(Me("SlidingScale_Width"),Integer)
            End Get
            Set
                Me("SlidingScale_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property SlidingScale_Height() As Integer
            Get
                Return CType(Me("SlidingScale_Height"),Integer)
            End Get
            Set
                Me("SlidingScale_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property SlidingScale_Top() As Integer
            Get
                Return CType(Me("SlidingScale_Top"),Integer)
            End Get
            Set
                Me("SlidingScale_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property SlidingScale_Left() As Integer
            Get
                Return CType(Me("SlidingScale_Left"),Integer)
            End Get
            Set
                Me("SlidingScale_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Diabetes_Width() As Integer
            Get
                Return CType(Me("Diabetes_Width"),Integer)
            End Get
            Set
                Me("Diabetes_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property Diabetes_Height() As Integer
            Get
                Return CType(Me("Diabetes_Height"),Integer)
            End Get
            Set
                Me("Diabetes_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property Diabetes_Top() As Integer
            Get
                Return CType(Me("Diabetes_Top"),Integer)
            End Get
            Set
                Me("Diabetes_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property Diabetes_Left() As Integer
            Get
                Return CType(Me("Diabetes_Left"),Integer)
            End Get
            Set
                Me("Diabetes_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property SlidingScaleCalc_Width() As Integer
            Get
                Return CType(Me("SlidingScaleCalc_Width"),Integer)
            End Get
            Set
                Me("SlidingScaleCalc_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property SlidingScaleCalc_Height() As Integer
            Get
                Return CType(Me("SlidingScaleCalc_Height"),Integer)
            End Get
            Set
                Me("SlidingScaleCalc_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property SlidingScaleCalc_Top() As Integer
            Get
                Return CType(Me("SlidingScaleCalc_Top"),Integer)
            End Get
            Set
                Me("SlidingScaleCalc_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property SlidingScaleCalc_Left() As Integer
            Get
                Return CType(Me("SlidingScaleCalc_Left"),Integer)
            End Get
            Set
                Me("SlidingScaleCalc_Left") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property StudPict_Width() As Integer
            Get
                Return CType(Me("StudPict_Width"),Integer)
            End Get
            Set
                Me("StudPict_Width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property StudPict_Height() As Integer
            Get
                Return CType(Me("StudPict_Height"),Integer)
            End Get
            Set
                Me("StudPict_Height") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property StudPict_Top() As Integer
            Get
                Return CType(Me("StudPict_Top"),Integer)
            End Get
            Set
                Me("StudPict_Top") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property StudPict_Left() As Integer
            Get
                Return CType(Me("StudPict_Left"),Integer)
            End Get
            Set
                Me("StudPict_Left") = value
            End Set
        End Property
    End Class
End Namespace
