Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Partial Public Class ImpairAssess
    Inherits System.Windows.Window
    
    Friend WithEvents cmd_Finished As System.Windows.Controls.Button
    
    Friend WithEvents tab_ImpAss As System.Windows.Controls.TabControl
    
    Friend WithEvents tab_ImpAss_General As System.Windows.Controls.TabItem
    
    Friend WithEvents txt_ReferReason As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_ReferBy As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_Witnesses As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_AdminPresent As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_AssessLocation As System.Windows.Controls.TextBox
    
    Friend WithEvents chk_Assess_Refused As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_Assess_UnCoop As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_Arrived_0 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_Arrived_1 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_Arrived_2 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_InitQuestion_1 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_InitQuestion_0 As System.Windows.Controls.CheckBox
    
    Friend WithEvents txt_IllnessInjury As System.Windows.Controls.TextBox
    
    Friend WithEvents chk_IllnessInjuryDenies As System.Windows.Controls.CheckBox
    
    Friend WithEvents txt_Medications As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_MedicationsTime As System.Windows.Controls.TextBox
    
    Friend WithEvents chk_MedicationsDenies As System.Windows.Controls.CheckBox
    
    Friend WithEvents txt_TimeAteLast As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_AteWhat As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_TimeSleptLast As System.Windows.Controls.TextBox
    
    Friend WithEvents txt_SleptHours As System.Windows.Controls.TextBox
    
    Friend WithEvents chk_MentalEmotional_00 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_MentalEmotional_01 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_MentalEmotional_02 As System.Windows.Controls.CheckBox
    
    Friend WithEvents chk_MentalEmotional_03 As System.Windows.Controls.CheckBox
End Class
