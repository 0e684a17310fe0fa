Imports System.Windows

Partial Class ImpairAssess
    Inherits System.Windows.Window

    Friend WithEvents chk_Eye_VerticalNyst_0 As Controls.CheckBox
    Friend WithEvents chk_Eye_LackConvergence_1 As Controls.CheckBox
    Friend WithEvents chk_Eye_LackConvergence_0 As Controls.CheckBox
    Friend WithEvents txt_Eye_RoomLight_L As Controls.TextBox
    Friend WithEvents txt_Eye_RoomLight_R As Controls.TextBox
    Friend WithEvents txt_Eye_Darkness_L As Controls.TextBox
    Friend WithEvents txt_Eye_Darkness_R As Controls.TextBox
    Friend WithEvents txt_Eye_DirectLight_L As Controls.TextBox
    Friend WithEvents txt_Eye_DirectLight_R As Controls.TextBox
    Friend WithEvents chk_Eye_React2Light_0 As Controls.CheckBox
    Friend WithEvents chk_Eye_React2Light_1 As Controls.CheckBox
    Friend WithEvents chk_Eye_React2Light_2 As Controls.CheckBox
    Friend WithEvents chk_Eye_ReboundDilation_1 As Controls.CheckBox
    Friend WithEvents chk_Eye_ReboundDilation_0 As Controls.CheckBox
    Friend WithEvents chk_AtRisk_Eye_1 As Controls.CheckBox
    Friend WithEvents chk_AtRisk_Eye_0 As Controls.CheckBox
    Friend WithEvents tab_ImpAss_Attention As Controls.TabItem
    Friend WithEvents chk_EyelidTremors_1 As Controls.CheckBox
    Friend WithEvents chk_EyelidTremors_0 As Controls.CheckBox
    Friend WithEvents chk_BodyTremors_1 As Controls.CheckBox
    Friend WithEvents chk_BodyTremors_0 As Controls.CheckBox
    Friend WithEvents txt_30SecEstimate As Controls.TextBox
    Friend WithEvents chk_SwaySide2Side_1 As Controls.CheckBox
    Friend WithEvents chk_SwaySide2Side_0 As Controls.CheckBox
    Friend WithEvents txt_SwaySide2Side As Controls.TextBox
    Friend WithEvents chk_SwayFront2Back_1 As Controls.CheckBox
    Friend WithEvents chk_SwayFront2Back_0 As Controls.CheckBox
    Friend WithEvents txt_SwayFront2Back As Controls.TextBox
    Friend WithEvents chk_SwayCircular_1 As Controls.CheckBox
End Class
