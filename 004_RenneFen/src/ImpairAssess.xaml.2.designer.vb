Option Strict On
Option Explicit On


Partial Public Class ImpairAssess
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    '''<summary>
    '''chk_SwayCircular_0 Property
    '''</summary>
    Friend WithEvents chk_SwayCircular_0 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''txt_SwayCircular Property
    '''</summary>
    Friend WithEvents txt_SwayCircular As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_LegStandSwaying Property
    '''</summary>
    Friend WithEvents txt_LegStandSwaying As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_LegStandUsesArms Property
    '''</summary>
    Friend WithEvents txt_LegStandUsesArms As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_LegStandHops Property
    '''</summary>
    Friend WithEvents txt_LegStandHops As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_LegStandFootDown Property
    '''</summary>
    Friend WithEvents txt_LegStandFootDown As System.Windows.Controls.TextBox
    
    '''<summary>
    '''chk_AtRisk_Attention_1 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_Attention_1 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_AtRisk_Attention_0 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_Attention_0 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''tab_ImpAss_Clinical Property
    '''</summary>
    Friend WithEvents tab_ImpAss_Clinical As System.Windows.Controls.TabItem
    
    '''<summary>
    '''txt_FinalPulse Property
    '''</summary>
    Friend WithEvents txt_FinalPulse As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_Respirations Property
    '''</summary>
    Friend WithEvents txt_Respirations As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_BP_Systolic Property
    '''</summary>
    Friend WithEvents txt_BP_Systolic As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_BP_Diastolic Property
    '''</summary>
    Friend WithEvents txt_BP_Diastolic As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_Temperature Property
    '''</summary>
    Friend WithEvents txt_Temperature As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_TongueInspect Property
    '''</summary>
    Friend WithEvents txt_TongueInspect As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_NasalInspect Property
    '''</summary>
    Friend WithEvents txt_NasalInspect As System.Windows.Controls.TextBox
    
    '''<summary>
    '''txt_ClinicalNotes Property
    '''</summary>
    Friend WithEvents txt_ClinicalNotes As System.Windows.Controls.TextBox
    
    '''<summary>
    '''chk_AtRisk_Clinical_1 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_Clinical_1 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_AtRisk_Clinical_0 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_Clinical_0 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_AtRisk_1 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_1 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_AtRisk_0 Property
    '''</summary>
    Friend WithEvents chk_AtRisk_0 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_MedicallyStable_1 Property
    '''</summary>
    Friend WithEvents chk_MedicallyStable_1 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''chk_MedicallyStable_0 Property
    '''</summary>
    Friend WithEvents chk_MedicallyStable_0 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''txt_Interpretation Property
    '''</summary>
    Friend WithEvents txt_Interpretation As System.Windows.Controls.TextBox
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/RenneFen;component/windows/impairassess.xaml", System.UriKind.Relative)
        
        #ExternalSource("..\..\Windows\ImpairAssess.xaml",1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
        
        #End ExternalSource
    End Sub
End Class
